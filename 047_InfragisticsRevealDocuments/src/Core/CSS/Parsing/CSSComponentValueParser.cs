/*
 * Parses a list of CSS component values into stylesheet objects: at-rule preludes (font-face,
 * import, media, namespace, page), declaration blocks, value expressions, the body of a page rule,
 * and comma-separated selector groups. It works by recursive descent. Methods look ahead with
 * PeekNextValue, advance with ConsumeNextValue, and back out of a partial match by taking a
 * Snapshot and calling Revert. Bracket blocks, paren blocks and function arguments are parsed by a
 * fresh child parser over the inner values, and the child's error callback is this parser's
 * OnParseError. An error inside a nested block therefore also sets HasParseError on every parser
 * above it. Most methods return null on failure; some also flag an error and some do not.
 */
using Infragistics.Reveal.Documents.Core.CSS.Rules;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Globalization;
using System.Linq;
using Infragistics.Reveal.Documents.Core.CSS.Selectors;

namespace Infragistics.Reveal.Documents.Core.CSS.Parsing
{
	/// <summary>
	/// One instance walks one value list with its own cursor and error flag, which is why nested
	/// content always gets a new instance rather than reusing this one.
	/// </summary>
	internal class CSSComponentValueParser : ValueParseHelper<ComponentValue>
	{
		#region Private/Internal Methods

		/// <summary>
		/// Skips any run of whitespace tokens. The loop stops at the first peeked value that is not
		/// whitespace, which is left unconsumed. When nothing is skipped, CurrentValue is
		/// unchanged.
		/// </summary>
		public void ConsumeInsignificantWhitespace()
		{
			while (PeekNextValue(1).IsToken(TokenType.Whitespace))
				ConsumeNextValue();
		}

		/// <summary>
		/// Reads the at-keyword and hands the rest of the prelude to a parser chosen by its name.
		/// The method returns null without flagging an error when the first significant value is
		/// not an at-keyword. It flags an error when the keyword is not one of the five handled
		/// here.
		/// </summary>
		public Rule ParseAtRulePrelude(CSSParseContext context)
		{
			ConsumeInsignificantWhitespace();
			ConsumeNextValue();
			if (!CurrentValue.IsToken(TokenType.AtKeyword))
				return null;
			// The case labels carry no '@' and are lowercase, so '@MEDIA' and '@media' both select
			// the media branch.
			string atKeywordText = CurrentValue.GetTokenValue<string>().ToLowerInvariant();
			switch (atKeywordText)
			{
				case "font-face":
					return ParseAtFontFaceRule();

				case "import":
					return ParseAtImportRule();

				case "media":
					return ParseAtMediaRule();

				case "namespace":
					return ParseAtNamespaceRule();

				case "page":
					return ParseAtPageRule();
			}
			// Unrecognised at-keywords flag an error so callers and the error callback can tell
			// this apart from a prelude that simply was not an at-rule.
			OnParseError();
			return null;
		}

		/// <summary>
		/// Reads declarations until EOF. Every declaration must start with an identifier; any other
		/// leading value flags an error and ends the loop.
		/// </summary>
		public void ParseDeclarationBlock(StyleDeclarationBlock declarationBlock)
		{
			ConsumeInsignificantWhitespace();
			while (true)
			{
				if (PeekNextValue(1).IsEOF)
					break;
				if (!PeekNextValue(1).IsToken(TokenType.Identifier))
				{
					OnParseError();
					break;
				}
				StyleDeclaration declaration = ParseDeclaration();
				// ParseDeclaration returns null only after it has flagged an error, so this break
				// always leads to the block being cleared below.
				if (declaration == null)
					break;
				declarationBlock.Add(declaration);
				ConsumeInsignificantWhitespace();
				continue;
			}
			// The block is all-or-nothing: if any error was recorded on this parser, including one
			// from an earlier call, the declarations already added are removed.
			if (HasParseError)
				declarationBlock.Clear();
		}

		/// <summary>
		/// Builds a left-nested chain of CSSBinaryExpression from terms joined by ',' or '/'. Terms
		/// placed side by side with no operator are joined with ArgumentSeparator. For example, 'a
		/// b / c' becomes ((a ArgumentSeparator b) GenericFamilySeparator c).
		/// </summary>
		public object ParseExpression()
		{
			ConsumeInsignificantWhitespace();
			object term = ParseTerm();
			// No error is flagged when the first term cannot be converted; the caller decides
			// whether an empty expression is acceptable.
			if (term == null)
				return null;
			while (true)
			{
				ConsumeInsignificantWhitespace();
				CSSOperator? op = ParseOperator();
				ConsumeInsignificantWhitespace();
				object nextTerm = ParseTerm();
				// No further term is normal when no operator was read, and ends the chain. An
				// operator with nothing after it, as in '1px,', has already been consumed and
				// flags an error.
				if (nextTerm == null)
				{
					if (op == null)
						break;
					OnParseError();
					return null;
				}
				object prevTerm = term;
				CSSOperator? prevOp = op;
				term = new CSSBinaryExpression(prevTerm, prevOp != null ? (CSSOperator)prevOp : CSSOperator.ArgumentSeparator, nextTerm);
			}
			return term;
		}

		/// <summary>
		/// Parses the inside of a page rule. At-keywords naming a margin area become MarginRules
		/// added to Rules, and identifiers start declarations added to Style. Unlike
		/// ParseDeclarationBlock, nothing is removed on error; the result only reports whether any
		/// error was recorded.
		/// </summary>
		public bool ParsePageRuleList(PageRule owningPageRule)
		{
			ConsumeInsignificantWhitespace();
			while (true)
			{
				ComponentValue nextValue = PeekNextValue(1);
				if (nextValue.IsEOF)
					break;
				if (nextValue.IsToken(TokenType.AtKeyword))
				{
					MarginRule marginRule = ParsePageMarginBox();
					// A margin box that fails to parse falls through to the identifier check,
					// which rejects the at-keyword and ends the loop with an error.
					if (marginRule != null)
					{
						owningPageRule.Rules.Add(marginRule);
						ConsumeInsignificantWhitespace();
						continue;
					}
				}
				if (!nextValue.IsToken(TokenType.Identifier))
				{
					OnParseError();
					break;
				}
				StyleDeclaration styleDeclaration = ParseDeclaration();
				if (styleDeclaration == null)
					break;
				owningPageRule.Style.Add(styleDeclaration);
				ConsumeInsignificantWhitespace();
				continue;
			}
			return !HasParseError;
		}

		/// <summary>
		/// Parses comma-separated selectors that must use up the whole list. Any error discards the
		/// group and gives null. A single selector is returned as is rather than wrapped in a
		/// SelectorGroup.
		/// </summary>
		public Selector ParseSelectorsGroup()
		{
			ConsumeInsignificantWhitespace();
			var selector = ParseSelector();
			// An empty or unparsable first selector yields null without an error here;
			// ParseSelector has already flagged any real syntax error.
			if (selector == null)
				return null;

			var allSelectors = new List<SingleElementSelector> { selector };
			while (true)
			{
				ConsumeInsignificantWhitespace();
				// The value after each selector is always consumed. If it is not a comma the loop
				// ends, and the IsEOF check below then requires that value to have been the end of
				// input. For 'a b x,' ParseSelector stops before nothing, but for 'a ) b' the ')'
				// is consumed here and fails that check.
				ConsumeNextValue();
				if (!CurrentValue.IsToken(TokenType.Comma))
					break;
				ConsumeInsignificantWhitespace();
				selector = ParseSelector();
				// A comma must be followed by another selector, so 'a,' with nothing after the
				// comma flags an error.
				if (selector == null)
				{
					OnParseError();
					break;
				}
				allSelectors.Add(selector);
			}
			if (!IsEOF)
				OnParseError();
			if (HasParseError)
				return null;
			if (allSelectors.Count == 1)
				return allSelectors[0];
			return new SelectorGroup(allSelectors);
		}
		#endregion //Private/Internal Methods

		#region Private Methods



		/// <summary>
		/// Folds one combinator into the selector tree, with previous as the left side and next as
		/// the right. ParseSelector calls it left to right, so 'a &gt; b c' gives General(Direct(a,
		/// b), c).
		/// </summary>
		private static SingleElementSelector CreateCombinatorRule(SingleElementSelector previous, CombinatorType combinatorType, SingleElementSelector next)
		{
			switch (combinatorType)
			{
				case CombinatorType.DescendantDirect:
					return new DescendantCombinatorSelector(previous, next, DescendantCombinatorType.Direct);

				case CombinatorType.DescendantGeneral:
					return new DescendantCombinatorSelector(previous, next, DescendantCombinatorType.General);

				case CombinatorType.SiblingDirect:
					return new SiblingCombinatorSelector(previous, next, SiblingCombinatorType.Direct);

				case CombinatorType.SiblingGeneral:
					return new SiblingCombinatorSelector(previous, next, SiblingCombinatorType.General);
			}
			// The closing return keeps the method total for an enum value outside the four cases;
			// debug builds also stop on the assertion.
			Debug.Fail("Unknown CombinatorType: " + combinatorType);
			return new DescendantCombinatorSelector(previous, next, DescendantCombinatorType.Direct);
		}

		/// <summary>
		/// Maps a pseudo-class name to its selector. ParsePseudo passes the name already
		/// lowercased, so matching here is exact. Any other name flags an error. The 'target' case
		/// returns the shared TargetPseudoClassSelector.Instance rather than a new object.
		/// </summary>
		private SingleElementSelector CreatePseudoClassSelector(string elementName)
		{
			switch (elementName)
			{
				case "target":
					return TargetPseudoClassSelector.Instance;
				case "enabled":
					return new UIElementStatePseudoClassSelector(UIElementState.Enabled);
				case "disabled":
					return new UIElementStatePseudoClassSelector(UIElementState.Disabled);
				case "checked":
					return new UIElementStatePseudoClassSelector(UIElementState.Checked);
				case "indeterminate":
					return new UIElementStatePseudoClassSelector(UIElementState.Indeterminate);
				case "link":
					return new DynamicPseudoClassSelector(DynamicPseudoClassType.Link);
				case "visited":
					return new DynamicPseudoClassSelector(DynamicPseudoClassType.Visited);
				case "hover":
					return new DynamicPseudoClassSelector(DynamicPseudoClassType.Hover);
				case "active":
					return new DynamicPseudoClassSelector(DynamicPseudoClassType.Active);
				case "focus":
					return new DynamicPseudoClassSelector(DynamicPseudoClassType.Focus);
				case "root":
					return new StructuralPseudoClassSelector(StructuralPseudoClassType.Root,  null);
				case "first-child":
					return new StructuralPseudoClassSelector(StructuralPseudoClassType.FirstChild,  null);
				case "last-child":
					return new StructuralPseudoClassSelector(StructuralPseudoClassType.LastChild,  null);
				case "first-of-type":
					return new StructuralPseudoClassSelector(StructuralPseudoClassType.FirstOfType, null);
				case "last-of-type":
					return new StructuralPseudoClassSelector(StructuralPseudoClassType.LastOfType,  null);
				case "only-child":
					return new StructuralPseudoClassSelector(StructuralPseudoClassType.OnlyChild,  null);
				case "only-of-type":
					return new StructuralPseudoClassSelector(StructuralPseudoClassType.OnlyOfType,  null);
				case "empty":
					return new StructuralPseudoClassSelector(StructuralPseudoClassType.Empty,  null);
				default:
					OnParseError();
					return null;
			}
		}

		/// <summary>
		/// Handles functional pseudo-classes. lang() needs exactly one identifier argument. The
		/// four nth-* names parse their arguments as an An+B expression with a child parser whose
		/// errors reach this parser. Any other function, including not(), flags an error.
		/// </summary>
		private SingleElementSelector CreatePseudoClassSelector(FunctionComponentValue function)
		{
			var functionNameLower = function.Name.ToLowerInvariant();

			if (functionNameLower == "lang" && function.Arguments.Count == 1 && function.Arguments[0].IsToken(TokenType.Identifier))
				return new LangPseudoClassSelector(function.Arguments[0].GetTokenValue<string>());

			StructuralPseudoClassType? structuralType = GetStructuralPseudoClassType(functionNameLower);
			if (structuralType != null)
			{
				var valueParser = new CSSComponentValueParser(_parseContext, function.Arguments, _originalText, OnParseError);
				ANPlusBExpression expression = valueParser.ParseANPlusBExpression();
				// ParseANPlusBExpression can return null without flagging, for example when there
				// are more than four significant tokens, so the failure is reported at the end of
				// this method.
				if (expression != null)
					return new StructuralPseudoClassSelector(structuralType.Value, expression);
			}

			OnParseError();
			return null;
		}

		/// <summary>
		/// Builds a pseudo-element on top of baseSelector. With no base, the cursor is rewound to
		/// before the colon and null is returned without an error, so the pseudo-element can be
		/// read again later. For 'p::before', the suffix loop first reaches '::before' with no base
		/// and rewinds; ParseSelector then calls ParsePseudo(p) and gets PseudoElementSelector(p,
		/// Before).
		/// </summary>
		private SingleElementSelector CreatePseudoElementSelector(SingleElementSelector baseSelector, ParserSnapshot revertPointForMissingBaseSelector, string elementName)
		{
			if (baseSelector == null)
			{
				Revert(revertPointForMissingBaseSelector);
				return null;
			}

			switch (elementName)
			{
				case "first-line":
					return new PseudoElementSelector(baseSelector, PseudoElementType.FirstLine);
				case "first-letter":
					return new PseudoElementSelector(baseSelector, PseudoElementType.FirstLetter);
				case "before":
					return new PseudoElementSelector(baseSelector, PseudoElementType.Before);
				case "after":
					return new PseudoElementSelector(baseSelector, PseudoElementType.After);
				case "selection":
					return new PseudoElementSelector(baseSelector, PseudoElementType.Selection);
				default:
					OnParseError();
					return null;
			}
		}

		/// <summary>
		/// Callers check IsSign first; any text other than '+' gives -1.
		/// </summary>
		private static int GetSign(string text)
		{
			return text == "+" ? 1 : -1;
		}

		/// <summary>
		/// Returns the structural type for the four nth-* function names. Null means the name is
		/// not one of them, and CreatePseudoClassSelector then reports an error.
		/// </summary>
		private static StructuralPseudoClassType? GetStructuralPseudoClassType(string nameLower)
		{
			switch (nameLower)
			{
				case "nth-child":
					return StructuralPseudoClassType.NthChild;
				case "nth-last-child":
					return StructuralPseudoClassType.NthLastChild;
				case "nth-of-type":
					return StructuralPseudoClassType.NthOfType;
				case "nth-last-of-type":
					return StructuralPseudoClassType.NthLastOfType;
				default:
					return null;
			}
		}

		private static bool IsSign(string text)
		{
			return text == "+" || text == "-";
		}

		/// <summary>
		/// Every error goes through here. The flag is never cleared, and the optional callback is
		/// called on each error. For a child parser the callback is the parent's OnParseError, so
		/// each error climbs the whole chain.
		/// </summary>
		private void OnParseError()
		{
			HasParseError = true;
			if (_onSyntaxErrorAction != null)
				_onSyntaxErrorAction();
		}

		/// <summary>
		/// Gathers the significant tokens of an An+B argument and dispatches on how many there are.
		/// Whitespace is not kept; it only marks the token before it, which lets later steps reject
		/// forms such as '+ n'. Blocks and functions inside the argument flag an error. Leading
		/// whitespace never sets a flag because there is no previous token yet.
		/// </summary>
		private ANPlusBExpression ParseANPlusBExpression()
		{
			var significantValues = new List<ComponentValueInfo>();
			ConsumeNextValue();
			while (!IsEOF)
			{
				if (!(CurrentValue is PreservedToken))
				{
					OnParseError();
					return null;
				}
				if (CurrentValue.IsToken(TokenType.Whitespace))
				{
					if (significantValues.Count != 0)
						significantValues[significantValues.Count - 1].HasTrailingWhitespace = true;
				}
				else
					significantValues.Add(new ComponentValueInfo(CurrentValue));
				ConsumeNextValue();
			}

			switch (significantValues.Count)
			{
				case 1: return ParseANPlusBExpression1Value(significantValues);
				case 2: return ParseANPlusBExpression2Value(significantValues);
				case 3: return ParseANPlusBExpression3Value(significantValues);
				case 4: return ParseANPlusBExpression4Value(significantValues);
			}
			// Zero tokens, or more than four, return null without an error here.
			return null;
		}

		/// <summary>
		/// Handles one token. Identifiers: even, odd, n, -n, 'n-3' giving (1, -3), and '-n-3'
		/// giving (-1, -3). A plain integer such as '5' gives (null, 5), which means no A part.
		/// Dimensions: '3n' gives (3, null) and '3n-2' gives (3, -2).
		/// </summary>
		private ANPlusBExpression ParseANPlusBExpression1Value(List<ComponentValueInfo> significantValues)
		{
			ComponentValue v0 = significantValues[0].Value;
			if (v0.IsToken(TokenType.Identifier))
			{
				string identifierNameLower = v0.GetTokenValue<string>().ToLowerInvariant();
				switch (identifierNameLower)
				{
					case "even":
						return ANPlusBExpression.Even;

					case "odd":
						return ANPlusBExpression.Odd;

					case "n":
						return new ANPlusBExpression(1, null);

					case "-n":
						return new ANPlusBExpression(-1, null);
				}
				int number;
				if (TryParseNDashDigitIdentifier(identifierNameLower, out number))
					return new ANPlusBExpression(1, number);

				if (TryParseDashNDashDigitIdentifier(identifierNameLower, out number))
					return new ANPlusBExpression(-1, number);
			}
			else if (v0.IsToken(TokenType.Number))
			{
				// A number whose value is not an int yields null here, and the method falls
				// through to return null.
				var number = v0.GetTokenValueNullable<int>();
				if (number != null)
					return new ANPlusBExpression(null, number);
			}
			else if (v0.IsToken(TokenType.Dimension))
			{
				Token dimensionToken = v0.GetToken();
				int number;
				if (TryParseNDimension(dimensionToken, out number))
					return new ANPlusBExpression(number, null);

				int unitNumber;
				if (TryParseNDashDigitDimension(dimensionToken, out number, out unitNumber))
					return new ANPlusBExpression(number, unitNumber);
			}
			return null;
		}

		/// <summary>
		/// Handles two tokens. A sign delimiter touching an identifier: '+n' gives (1, null), and
		/// '+n-2' gives (1, -2). A dimension and a number: '3n +2' gives (3, 2) because the number
		/// must carry a sign, and '3n- 2' gives (3, -2) because the number must be unsigned. An
		/// identifier and a number: 'n +2' gives (1, 2), '-n -2' gives (-1, -2), and 'n- 2' gives
		/// (1, -2).
		/// </summary>
		private ANPlusBExpression ParseANPlusBExpression2Value(List<ComponentValueInfo> significantValues)
		{
			ComponentValue v0 = significantValues[0].Value;
			ComponentValue v1 = significantValues[1].Value;
			if (v0.IsToken(TokenType.Delimiter) && v1.IsToken(TokenType.Identifier))
			{
				// Whitespace between the sign and the identifier, as in '+ n', is rejected.
				if (significantValues[0].HasTrailingWhitespace)
					return null;
				string delimiter = v0.GetTokenValue<string>();
				// Matching below is case-insensitive either way: TryParseNDashDigitIdentifier
				// compares case-insensitively and the 'n' check lowercases first.
				string identifierNameLower = v1.GetTokenValue<string>();
				if (IsSign(delimiter))
				{
					int number;
					if (TryParseNDashDigitIdentifier(identifierNameLower, out number))
						return new ANPlusBExpression(GetSign(delimiter), number);
					if (identifierNameLower.ToLowerInvariant() == "n")
						return new ANPlusBExpression(GetSign(delimiter), null);
				}
			}
			else if (v0.IsToken(TokenType.Dimension) && v1.IsToken(TokenType.Number))
			{
				Token dimensionToken = v0.GetToken();
				Token numberToken = v1.GetToken();
				int number;
				if (TryParseNDimension(dimensionToken, out number))
				{
					int signedNumber;
					if (TryParseSignedInteger(numberToken, out signedNumber))
						return new ANPlusBExpression(number, signedNumber);
				}
				else if (TryParseNDashDimension(dimensionToken, out number))
				{
					int signlessNumber;
					if (TryParseSignlessInteger(numberToken, out signlessNumber))
						return new ANPlusBExpression(number, -signlessNumber);
				}
			}
			else if (v0.IsToken(TokenType.Identifier) && v1.IsToken(TokenType.Number))
			{
				string identifierNameLower = v0.GetTokenValue<string>().ToLowerInvariant();
				Token numberToken = v1.GetToken();
				// The sign of A comes from a leading '-' in the identifier; the switch below
				// limits the identifier to the four n forms.
				int sign = identifierNameLower[0] == '-' ? -1 : 1;
				switch (identifierNameLower)
				{
					case "n":
					case "-n":
						int signedNumber;
						if (TryParseSignedInteger(numberToken, out signedNumber))
							return new ANPlusBExpression(sign, signedNumber);
						break;
					case "n-":
					case "-n-":
						int signlessNumber;
						if (TryParseSignlessInteger(numberToken, out signlessNumber))
							return new ANPlusBExpression(sign, -signlessNumber);
						break;
				}
			}
			return null;
		}

		/// <summary>
		/// Handles three tokens. '+' touching 'n' then a signed number: '+n +2' gives (1, 2). '+'
		/// touching 'n-' then an unsigned number: '+n- 2' gives (1, -2). Otherwise the middle token
		/// must be a '+' or '-' delimiter followed by an unsigned number, and B takes that sign:
		/// '3n - 2' gives (3, -2), 'n + 2' gives (1, 2), and '-n + 2' gives (-1, 2).
		/// </summary>
		private ANPlusBExpression ParseANPlusBExpression3Value(List<ComponentValueInfo> significantValues)
		{
			ComponentValue v0 = significantValues[0].Value;
			ComponentValue v1 = significantValues[1].Value;
			ComponentValue v2 = significantValues[2].Value;
			if (v0.IsDelimiter("+") && v1.IsToken(TokenType.Identifier) && v2.IsToken(TokenType.Number))
			{
				if (significantValues[0].HasTrailingWhitespace)
					return null;
				string aText = v1.GetTokenValue<string>().ToLowerInvariant();
				Token bToken = v2.GetToken();
				if (aText == "n")
				{
					int b;
					if (TryParseSignedInteger(bToken, out b))
						return new ANPlusBExpression(1, b);
				}
				else if (aText == "n-")
				{
					int b;
					if (TryParseSignlessInteger(bToken, out b))
						return new ANPlusBExpression(1, -b);
				}
			}
			else if (v1.IsToken(TokenType.Delimiter) && v2.IsToken(TokenType.Number))
			{
				string sign = v1.GetTokenValue<string>();
				Token bTokenOnly = v2.GetToken();
				int bNumber;
				if (IsSign(sign) && TryParseSignlessInteger(bTokenOnly, out bNumber))
				{
					int b = GetSign(sign) * bNumber;
					if (v0.IsToken(TokenType.Dimension))
					{
						Token dimensionToken = v0.GetToken();
						int anNumber;
						if (TryParseNDimension(dimensionToken, out anNumber))
							return new ANPlusBExpression(anNumber, b);
					}
					else if (v0.IsToken(TokenType.Identifier))
					{
						string identifierNameLower = v0.GetTokenValue<string>().ToLowerInvariant();
						if (identifierNameLower == "n")
							return new ANPlusBExpression(1, b);
						if (identifierNameLower == "-n")
							return new ANPlusBExpression(-1, b);
					}
				}
			}
			return null;
		}

		/// <summary>
		/// Handles four tokens, which happens only for '+n', a spaced sign and an unsigned number:
		/// '+n - 2' gives (1, -2). As with the shorter forms, whitespace right after the leading
		/// '+' is rejected.
		/// </summary>
		private ANPlusBExpression ParseANPlusBExpression4Value(List<ComponentValueInfo> significantValues)
		{
			ComponentValue v0 = significantValues[0].Value;
			ComponentValue v1 = significantValues[1].Value;
			ComponentValue v2 = significantValues[2].Value;
			ComponentValue v3 = significantValues[3].Value;
			if (v0.IsDelimiter("+") && v1.IsIdentifierCaseInsensitive("n") && v2.IsToken(TokenType.Delimiter) && v3.IsToken(TokenType.Number))
			{
				if (significantValues[0].HasTrailingWhitespace)
					return null;
				string aText = v2.GetTokenValue<string>();
				Token bToken = v3.GetToken();

				int bNumber;
				if (IsSign(aText) && TryParseSignlessInteger(bToken, out bNumber))
					return new ANPlusBExpression(1, GetSign(aText) * bNumber);
			}
			return null;
		}

		/// <summary>
		/// The font-face prelude must be empty apart from whitespace. Anything else returns null
		/// without flagging an error.
		/// </summary>
		private FontFaceRule ParseAtFontFaceRule()
		{
			ConsumeInsignificantWhitespace();
			ConsumeNextValue();
			if (!CurrentValue.IsEOF)
				return null;
			return new FontFaceRule();
		}

		/// <summary>
		/// Parses the import prelude. It must begin with whitespace straight after the keyword,
		/// because nothing skips whitespace first. That is followed by a url or string, optional
		/// media queries that stop at ';', and then the semicolon itself.
		/// </summary>
		private ImportRule ParseAtImportRule()
		{
			ConsumeNextValue();
			string uri;
			if (!CurrentValue.IsToken(TokenType.Whitespace))
			{
				OnParseError();
				return null;
			}
			ConsumeNextValue();
			if (CurrentValue.IsToken(TokenType.Url) || CurrentValue.IsToken(TokenType.String))
				uri = CurrentValue.GetTokenValue<string>();
			else
			{
				OnParseError();
				return null;
			}
			// Media queries are optional here. For "@import 'a';" ParseMediaQuery finds neither a
			// type nor an expression and, since they are not required, returns null, so the list
			// comes back empty and the ';' is left for the check below.
			var queryList = ParseMediaQueryList(false, TokenType.Semicolon);
			ConsumeNextValue();
			if (!CurrentValue.IsToken(TokenType.Semicolon))
			{
				OnParseError();
				return null;
			}
			return new ImportRule(uri, queryList);
		}

		/// <summary>
		/// For a media rule, queries are required: an empty prelude becomes a list holding
		/// MediaQuery.AllQuery.
		/// </summary>
		private MediaRule ParseAtMediaRule()
		{
			MediaList mediaList = ParseMediaQueryList(true);
			if (mediaList == null)
			{
				OnParseError();
				return null;
			}
			return new MediaRule(mediaList);
		}

		private NamespaceRule ParseAtNamespaceRule()
		{
			ConsumeInsignificantWhitespace();
			ConsumeNextValue();
			string prefix = null;
			if (CurrentValue.IsToken(TokenType.Identifier))
			{
				prefix = CurrentValue.GetTokenValue<string>();
				ConsumeInsignificantWhitespace();
				ConsumeNextValue();
			}
			if (!CurrentValue.IsToken(TokenType.String) && !CurrentValue.IsToken(TokenType.Url))
				return null;
			string uri = CurrentValue.GetTokenValue<string>();
			ConsumeInsignificantWhitespace();
			ConsumeNextValue();
			if (!CurrentValue.IsToken(TokenType.Semicolon))
				return null;
			ConsumeInsignificantWhitespace();
			ConsumeNextValue();
			if (!CurrentValue.IsEOF)
				return null;
			return new NamespaceRule(prefix, uri);
		}

		/// <summary>
		/// Parses the page selectors and requires nothing after them. An empty prelude is accepted
		/// and gives an empty selector list.
		/// </summary>
		private PageRule ParseAtPageRule()
		{
			ConsumeInsignificantWhitespace();
			var pageSelectorList = ParsePageSelectorList();
			ConsumeNextValue();
			if (!IsEOF)
				return null;
			return new PageRule(pageSelectorList);
		}

		/// <summary>
		/// Parses '[...]' when the next value is a bracket block; otherwise it returns null without
		/// consuming anything. The contents go to a child parser and take the form: optional
		/// namespace prefix, identifier name, then either nothing or an operator and an identifier
		/// or string value. For example, '[lang|="en"]' gives DashMatch with value 'en', and
		/// '[href]' gives None with a null value.
		/// </summary>
		private AttributeSelector ParseAttrib()
		{
			var block = PeekNextValue(1) as SimpleBlock;
			if (block == null || block.Type != SimpleBlockType.Bracket)
				return null;

			// The block is consumed only after its type is confirmed, so a non-bracket block stays
			// in place for the other selector parsers to try.
			ConsumeNextValue();

			var valueParser = new CSSComponentValueParser(_parseContext, block.Values, _originalText, OnParseError);
			// The result is null when there is no prefix, and an empty string for a bare '|'.
			string prefix = valueParser.ParseNamespacePrefix();
			
			valueParser.ConsumeNextValue(); // Attribute name
			if (valueParser.CurrentValue.IsToken(TokenType.Identifier))
			{
				var attributeLocalName = valueParser.CurrentValue.GetTokenValue<string>();
				valueParser.ConsumeInsignificantWhitespace();

				AttributeValueComparison? comparison;
				string value = null;

				valueParser.ConsumeNextValue();
				if (valueParser.IsEOF)
				{
					comparison = AttributeValueComparison.None;
					value = null;
				}
				else
				{
					ComponentValue operatorValue = valueParser.CurrentValue;
					if (operatorValue.IsToken(TokenType.PrefixMatch))
					{
						comparison = AttributeValueComparison.PrefixMatch;
					}
					else if (operatorValue.IsToken(TokenType.SuffixMatch))
					{
						comparison = AttributeValueComparison.SuffixMatch;
					}
					else if (operatorValue.IsToken(TokenType.SubStringMatch))
					{
						comparison = AttributeValueComparison.SubStringMatch;
					}
					else if (operatorValue.IsToken(TokenType.IncludeMatch))
					{
						comparison = AttributeValueComparison.IncludeMatch;
					}
					else if (operatorValue.IsToken(TokenType.DashMatch))
					{
						comparison = AttributeValueComparison.DashMatch;
					}
					else if (operatorValue.IsDelimiter("="))
					{
						comparison = AttributeValueComparison.Exact;
					}
					else
					{
						// An unrecognised operator is not rejected yet. The value and end checks
						// still run, and a null comparison then leads to the error at the end of
						// the method.
						comparison = null;
					}

					valueParser.ConsumeInsignificantWhitespace();
					valueParser.ConsumeNextValue();
					if (valueParser.CurrentValue.IsToken(TokenType.Identifier) || valueParser.CurrentValue.IsToken(TokenType.String))
					{
						value = valueParser.CurrentValue.GetTokenValue<string>();
						valueParser.ConsumeInsignificantWhitespace();
					}

					valueParser.ConsumeNextValue(); // This should be EOF
					// A missing value, or anything left after it, is an error even when the
					// operator was valid.
					if (value == null || !valueParser.IsEOF)
					{
						OnParseError();
						return null;
					}
				}
				if (comparison != null)
					return new AttributeSelector(attributeLocalName, prefix, comparison.Value, value);
			}
			OnParseError();
			return null;
		}

		/// <summary>
		/// Consumes a '.' and the value after it, which must be an identifier. Once the dot is
		/// seen, a missing class name flags an error rather than backing out.
		/// </summary>
		private ClassSelector ParseClass()
		{
			if (!PeekNextValue(1).IsDelimiter("."))
				return null; ;

			ConsumeNextValue();
			ConsumeNextValue();
			if (CurrentValue.IsToken(TokenType.Identifier))
				return new ClassSelector(CurrentValue.GetTokenValue<string>());

			OnParseError();
			return null;
		}

		/// <summary>
		/// Reads a combinator without consuming anything unless one is found. It looks at the next
		/// value and, if that is whitespace, at the one after. '&gt;' maps to DescendantDirect, '~'
		/// to SiblingGeneral and '+' to SiblingDirect. These consume the optional space before, the
		/// delimiter and the space after. Whitespace followed by anything else is the descendant
		/// (General) combinator and consumes only that whitespace token. For 'a &gt; b', both
		/// values are peeked and then consumed, along with the space before 'b'.
		/// </summary>
		private CSSComponentValueParser.CombinatorType? ParseCombinator()
		{
			ComponentValue potentialWS = PeekNextValue(1);
			bool hasWhitespace = potentialWS.IsToken(TokenType.Whitespace);
			ComponentValue tokenValue = hasWhitespace ? PeekNextValue(2) : potentialWS;
			if (tokenValue.IsToken(TokenType.Delimiter))
			{
				CombinatorType? parsedCombinator;
				switch (tokenValue.GetTokenValue<string>())
				{
					case ">":
						parsedCombinator = CombinatorType.DescendantDirect;
						break;
					case "~":
						parsedCombinator = CombinatorType.SiblingGeneral;
						break;
					case "+":
						parsedCombinator = CombinatorType.SiblingDirect;
						break;
					default:
						parsedCombinator = null;
						break;
				}

				if (parsedCombinator != null)
				{
					if (hasWhitespace)
						ConsumeNextValue();
					ConsumeNextValue();
					ConsumeInsignificantWhitespace();
					return parsedCombinator;
				}
			}
			if (hasWhitespace)
			{
				ConsumeNextValue();
				return CombinatorType.DescendantGeneral;
			}
			return null;
		}

		/// <summary>
		/// The caller has already checked that the next value is an identifier, which becomes the
		/// property name. After a colon, values are read until ';' or EOF. Whitespace between
		/// values is skipped, commas are dropped, and functions and plain tokens are kept. A
		/// trailing '!important' is removed and sets the flag. The rest is converted with
		/// ToDeclarationValue; a single result is stored alone, and several are stored as an array.
		/// </summary>
		private StyleDeclaration ParseDeclaration()
		{
			ConsumeNextValue();

			//CSS property name
			string propertyName = CurrentValue.GetTokenValue<string>();

			ConsumeInsignificantWhitespace();
			ConsumeNextValue();
			if (!CurrentValue.IsToken(TokenType.Colon))
			{
				OnParseError();
				return null;
			}

			//Value
			var value = new List<ComponentValue>();
			while (true)
			{
				ConsumeInsignificantWhitespace();
				ConsumeNextValue();
				if (IsEOF) //We don't allow unclosed declaration blocks, so once there's no more input, just break out and produce what we've already read
					break;
				var currentFunction = CurrentValue as FunctionComponentValue;
				if (currentFunction != null)
				{
					value.Add(currentFunction);
					continue;
				}
				var currentValueAsPreservedToken = CurrentValue as PreservedToken;
				if (currentValueAsPreservedToken == null)
				{
					//SimpleBlocks are only allowed as part of common function syntax, never directly in a value
					Debug.Assert(CurrentValue is SimpleBlock);
					OnParseError();
					return null;
				}
				// Because commas are dropped, 'a, b' and 'a b' give the same value list.
				if (currentValueAsPreservedToken.IsToken(TokenType.Comma))
					continue;
				if (currentValueAsPreservedToken.IsToken(TokenType.Semicolon))
					break;
				value.Add(currentValueAsPreservedToken);
			}
			//Omit trailing !important, if present
			bool important = false;
			// The whitespace skipping means '! important' is recognised as well as '!important'.
			if (2 <= value.Count)
			{
				if (value[value.Count - 2].IsDelimiter("!") && value[value.Count - 1].IsIdentifierCaseInsensitive("important"))
				{
					important = true;
					value.RemoveRange(value.Count - 2, 2);
				}
			}
			// A declaration with no value, such as 'color: ;' or 'color: !important', is an error.
			if (value.Count == 0)
			{
				OnParseError();
				return null;
			}
			// Values that convert to null are dropped. If all of them do, the declaration gets an
			// empty array rather than an error.
			object[] declarationValues = value
				.Select(v => v.ToDeclarationValue(_parseContext, _originalText))
				.Where(dv => dv != null)
				.ToArray();
			if (declarationValues.Length == 1)
				return new StyleDeclaration(propertyName, declarationValues[0], important);
			return new StyleDeclaration(propertyName, declarationValues, important);
		}

		/// <summary>
		/// Consumes the next value only when it is an identifier; otherwise nothing moves and null
		/// is returned.
		/// </summary>
		private string ParseElementName()
		{
			if (!PeekNextValue(1).IsToken(TokenType.Identifier))
				return null;
			ConsumeNextValue();
			return CurrentValue.GetTokenValue<string>();
		}

		/// <summary>
		/// Parses a '( ... )' media expression. With no paren block next, it returns null with
		/// isError false and consumes nothing, so callers can treat the expression as absent. The
		/// block's contents go to a child parser, and isError is true only when that parser returns
		/// null.
		/// </summary>
		private MediaQueryExpression ParseMediaExpression(out bool isError)
		{
			SimpleBlock parenBlock = PeekNextValue(1) as SimpleBlock;
			if (parenBlock == null || parenBlock.Type != SimpleBlockType.Paren)
			{
				isError = false;
				return null;
			}
			ConsumeNextValue();
			var valueParser = new CSSComponentValueParser(_parseContext, parenBlock.Values, _originalText, OnParseError);
			var expression = valueParser.ParseMediaExpressionHelper();
			ConsumeInsignificantWhitespace(); //To consume any leftover whitespace after trailing comments
			isError = expression == null;
			return expression;
		}

		/// <summary>
		/// Inside the parentheses: a feature identifier, an optional ':' followed by an expression,
		/// and then the end of the block. For '(min-width: 600px)', feature is 'min-width' and the
		/// value is the 600px term. MediaQueryExpression.ParseFeature turns the feature text into a
		/// MediaFeature and a qualifier.
		/// </summary>
		private MediaQueryExpression ParseMediaExpressionHelper()
		{
			ConsumeInsignificantWhitespace();
			string feature = ParseMediaFeature();
			if (feature == null)
			{
				OnParseError();
				return null;
			}
			ConsumeInsignificantWhitespace();

			object value = null;
			if (PeekNextValue(1).IsToken(TokenType.Colon))
			{
				ConsumeNextValue();
				ConsumeInsignificantWhitespace();
				value = ParseExpression();
				if (value == null)
				{
					OnParseError();
					return null;
				}
			}
			// Anything left inside the parentheses after the feature and value is an error.
			ConsumeNextValue();
			if (!IsEOF)
			{
				OnParseError();
				return null;
			}
			MediaFeatureQualifier qualifier;
			MediaFeature mediaFeature = MediaQueryExpression.ParseFeature(feature, out qualifier);
			return new MediaQueryExpression(mediaFeature, qualifier, value);
		}

		/// <summary>
		/// Returns the specified &lt;media-feature&gt; string, or null if the specified value does not actually contain a &lt;media-feature&gt;
		/// </summary>
		private string ParseMediaFeature()
		{
			// The next value is always consumed, even when it is not an identifier; an error is
			// then flagged here as well as by the caller.
			ConsumeNextValue();
			if (!CurrentValue.IsToken(TokenType.Identifier))
			{
				OnParseError();
				return null;
			}
			return CurrentValue.GetTokenValue<string>();
		}

		/// <summary>
		/// Parses one query. It reads an optional qualifier identifier, then a media type. If there
		/// is no type and no qualifier, the type defaults to All and a paren expression is tried
		/// instead; isRequired decides whether a missing expression is an error or makes the whole
		/// query null. Any number of 'and (expression)' pairs follow. For example, 'screen and
		/// (color)' gives type screen and one expression.
		/// </summary>
		private MediaQuery ParseMediaQuery(bool isRequired)
		{
			bool foundQualifier = false;
			var mediaQualifier = MediaQueryQualifier.None;
			ComponentValue potentialQualifier = PeekNextValue(1);
			if (potentialQualifier.IsToken(TokenType.Identifier))
			{
				// An identifier that CSSUtilities does not recognise as a qualifier is left
				// unconsumed so it can be read as the media type.
				var newQualifier = CSSUtilities.MediaQueryQualifierFromCSSText(potentialQualifier.GetTokenValue<string>());
				if (newQualifier != null)
				{
					mediaQualifier = newQualifier.Value;
					ConsumeNextValue();
					ConsumeInsignificantWhitespace();
					foundQualifier = true;
				}
			}
			var expressionList = new List<MediaQueryExpression>();
			bool isError = false;
			ConsumeInsignificantWhitespace();
			// ParseMediaType consumes any identifier, even one that is not a known type. When it
			// returns null after that, the fallback below looks for an expression at the following
			// value.
			MediaType? mediaType = ParseMediaType();
			if (mediaType == null)
			{
				if (foundQualifier)
				{
					isError = true; //If a qualifier was specified, but there's no valid media type, it's automatically an error
				}
				else
				{
					mediaType = MediaType.All;
					bool isValueError;
					var newExpression = ParseMediaExpression(out isValueError);
					if (newExpression != null)
					{
						expressionList.Add(newExpression);
					}
					else if (isRequired)
					{
						isError = true; //If there's no expression, and no media type, and this is required, it's automatically an error
					}
					else
					{
						return null; //No media type or expression, but one isn't required, so this isn't an error, it's just empty
					}
				}
			}
			else
			{
				ConsumeInsignificantWhitespace();
			}

			//Any number of 'and' followed by an expression
			while (true)
			{
				bool foundAnd = false;
				potentialQualifier = PeekNextValue(1);
				if (potentialQualifier.IsToken(TokenType.Identifier))
				{
					string identifierText = potentialQualifier.GetTokenValue<string>().ToLowerInvariant();
					if (identifierText == "and")
					{
						ConsumeNextValue();
						ConsumeInsignificantWhitespace();
						foundAnd = true;
					}
				}
				if (!foundAnd)
					break;

				bool isValueError;
				var newExpression = ParseMediaExpression(out isValueError);
				if (newExpression != null)
				{
					expressionList.Add(newExpression);
				}
				else
				{
					isError = true;
				}
			}

			// On error the remaining tokens of this query are skipped. The loop stops before a
			// comma so the list parser can go on to the next query, and the rest of the list is
			// unaffected.
			if (isError || expressionList.Any(e => !e.IsValid))
			{
				//Skip any tokens up until either the comma or the EOF, and then return invalid
				for (; ; )
				{
					potentialQualifier = PeekNextValue(1);
					if (potentialQualifier.IsEOF || potentialQualifier.IsToken(TokenType.Comma))
						break;
					ConsumeNextValue();
				}
				return MediaQuery.InvalidQuery;
			}

			return new MediaQuery(mediaQualifier, mediaType.Value, expressionList);
		}

		/// <summary>
		/// Parses comma-separated queries up to endTokenType or EOF; ParseAtImportRule passes
		/// Semicolon. An empty input gives [AllQuery] when isRequired is set, and an empty list
		/// otherwise. Every query after a comma is parsed as required, so for 'screen,' the empty
		/// part after the comma becomes InvalidQuery.
		/// </summary>
		private MediaList ParseMediaQueryList(bool isRequired, TokenType endTokenType = TokenType.EOF)
		{
			var list = new MediaList();
			ConsumeInsignificantWhitespace();
			if (PeekNextValue(1).IsEOF)
			{
				if (isRequired)
					list.Add(MediaQuery.AllQuery);
				return list;
			}
			MediaQuery query = ParseMediaQuery(isRequired);
			if (query == null)
				return list; //Just 'media' with nothing after it.

			list.Add(query);
			while (true)
			{
				ComponentValue separator = PeekNextValue(1);
				if (separator.IsToken(endTokenType) || separator.IsEOF)
					break;
				// A token after a query that is neither a comma nor the end turns that query into
				// InvalidQuery. Tokens are then skipped up to the next comma or end, and the
				// do-while always consumes at least one of them.
				if (!separator.IsToken(TokenType.Comma))
				{
					//Eat up any tokens until we hit the end token, EOF, or a comma, and convert the previous query to invalid.
					list.RemoveAt(list.Count - 1);
					list.Add(MediaQuery.InvalidQuery);
					do
					{
						ConsumeNextValue();
						separator = PeekNextValue(1);
					} while (!separator.IsToken(endTokenType) && !separator.IsEOF && !separator.IsToken(TokenType.Comma));
					if (separator.IsToken(endTokenType) || separator.IsEOF)
						break;
				}
				// Consumes the comma.
				ConsumeNextValue(); //Consume until we consume the comma itself
				ConsumeInsignificantWhitespace();
				list.Add(ParseMediaQuery(true));
			}
			return list;
		}

		/// <summary>
		/// Returns null without consuming anything when the next value is not an identifier.
		/// Otherwise the identifier is consumed, even when MediaTypeFromCSSText does not recognise
		/// it.
		/// </summary>
		private MediaType? ParseMediaType()
		{
			if (!PeekNextValue(1).IsToken(TokenType.Identifier))
				return null;

			ConsumeNextValue();
			return CSSUtilities.MediaTypeFromCSSText(CurrentValue.GetTokenValue<string>());
		}

		/// <summary>
		/// Tries to parse &lt;namespace-prefix>| if it exists.  Returns the namespace prefix if successful, or "" if there was no namespace prefix, or null if it failed.
		/// </summary>
		private string ParseNamespacePrefix()
		{
			//Tries to match <namespace-prefix>|
			var start = Snapshot();
			ConsumeNextValue();
			if (CurrentValue.IsDelimiter("|"))
				return string.Empty; //'|' with no namespace prefix
			string namespacePrefix = null;
			if (CurrentValue.IsToken(TokenType.Identifier))
				namespacePrefix = CurrentValue.GetTokenValue<string>();
			else if (CurrentValue.IsDelimiter("*"))
				namespacePrefix = "*";
			if (namespacePrefix != null)
			{
				ConsumeNextValue();
				if (CurrentValue.IsDelimiter("|"))
					return namespacePrefix; //Successfully matched prefix + '|'
			}
			Revert(start);
			return null;
		}

		/// <summary>
		/// Parses ':not(arg)'. If the colon is not followed by a function named 'not' (ignoring
		/// case), the cursor is rewound and null is returned with no error, so ParsePseudo can read
		/// it instead. The argument must be exactly one simple selector, parsed by a child parser;
		/// anything else flags an error.
		/// </summary>
		private NegationPseudoClassSelector ParseNegation()
		{
			var start = Snapshot();
			if (!PeekNextValue(1).IsToken(TokenType.Colon))
				return null;
			ConsumeNextValue();
			ConsumeNextValue();
			var functionValue = CurrentValue as FunctionComponentValue;
			if (functionValue == null || !string.Equals(functionValue.Name, "not", StringUtilities.StringComparisonInvariantCultureIgnoreCase))
			{
				Revert(start);
				return null;
			}
			var valueParser = new CSSComponentValueParser(_parseContext, functionValue.Arguments, _originalText, OnParseError);
			SimpleSelector argument = valueParser.ParseNegationArg();
			valueParser.ConsumeNextValue(); //Confirm that there's nothing else after this, since the contents can only be one selector
			if (argument == null || !valueParser.IsEOF)
			{
				OnParseError();
				return null;
			}
			return new NegationPseudoClassSelector(argument);
		}

		/// <summary>
		/// The order matters. The type selector is tried before the universal one: for '*' alone
		/// ParseTypeSelector rewinds and ParseUniversal then matches, while for '*|a' the type
		/// selector wins with prefix '*'. A pseudo result that is not a SimpleSelector is rejected
		/// with an error.
		/// </summary>
		private SimpleSelector ParseNegationArg()
		{
			var typeSelector = ParseTypeSelector();
			if (typeSelector != null)
				return typeSelector;
			var universalSelector = ParseUniversal();
			if (universalSelector != null)
				return universalSelector;
			var classSelector = ParseClass();
			if (classSelector != null)
				return classSelector;
			var attributeSelector = ParseAttrib();
			if (attributeSelector != null)
				return attributeSelector;
			SingleElementSelector singleElementSelector = ParsePseudo();
			if (singleElementSelector != null)
			{
				var simpleSelector = singleElementSelector as SimpleSelector;
				if (simpleSelector == null)
				{
					OnParseError();
					return null;
				}
				return simpleSelector;
			}
			ComponentValue idNameComponentValue = PeekNextValue(1);
			if (idNameComponentValue.IsToken(TokenType.HashId) || idNameComponentValue.IsToken(TokenType.HashUnrestricted))
			{
				ConsumeNextValue();
				return new IdSelector(idNameComponentValue.GetTokenValue<string>());							
			}
			return null;
		}

		/// <summary>
		/// Consumes a ',' or '/' operator and the whitespace after it; returns null without
		/// consuming anything for any other value.
		/// </summary>
		private CSSOperator? ParseOperator()
		{
			ComponentValue valuePeek = PeekNextValue(1);
			if (valuePeek.IsToken(TokenType.Comma))
			{
				ConsumeNextValue();
				ConsumeInsignificantWhitespace();
				return CSSOperator.ArgumentSeparator;
			}
			if (valuePeek.IsDelimiter("/"))
			{
				ConsumeNextValue();
				ConsumeInsignificantWhitespace();
				return CSSOperator.GenericFamilySeparator;
			}
			return null;
		}

		/// <summary>
		/// The caller has peeked an at-keyword, which this consumes and maps to a margin area; an
		/// unknown name flags an error. A brace block must follow. Its contents are parsed straight
		/// into the new rule's Style.
		/// </summary>
		private MarginRule ParsePageMarginBox()
		{
			ConsumeNextValue();
			var area = CSSUtilities.PageMarginAreaFromCSSText(CurrentValue.GetTokenValue<string>());
			if (area == null)
			{
				OnParseError();
				return null;
			}
			ConsumeInsignificantWhitespace();
			ConsumeNextValue();
			SimpleBlock block = CurrentValue as SimpleBlock;
			if (block == null || block.Type != SimpleBlockType.Brace)
			{
				OnParseError();
				return null;
			}
			MarginRule marginRule = new MarginRule(area.Value);
			block.ToCSSStyleDeclarationBlock(_parseContext, marginRule.Style, _originalText);
			return marginRule;
		}

		/// <summary>
		/// Returns null without consuming anything when there is no colon. After a colon, the next
		/// value must be an identifier naming a known page pseudo-class; otherwise an error is
		/// flagged.
		/// </summary>
		private PagePseudoClass? ParsePagePseudoClass()
		{
			if (!PeekNextValue(1).IsToken(TokenType.Colon))
				return null;
			ConsumeNextValue();
			ConsumeNextValue();
			if (CurrentValue.IsToken(TokenType.Identifier))
			{
				var pseudoClass = CSSUtilities.PagePseudoClassFromCSSText(CurrentValue.GetTokenValue<string>());
				if (pseudoClass != null)
					return pseudoClass;
			}
			OnParseError();
			return null;
		}

		/// <summary>
		/// Reads an optional page name followed by any number of ':pseudo' parts with no whitespace
		/// between them, since none is skipped. For example, 'toc:first' gives the name 'toc' and
		/// one pseudo-class. With neither part, it returns null.
		/// </summary>
		private PageSelector ParsePageSelector()
		{
			string identifier = null;
			if (PeekNextValue(1).IsToken(TokenType.Identifier))
			{
				ConsumeNextValue();
				identifier = CurrentValue.GetTokenValue<string>();
			}
			var pseudoClasses = new List<PagePseudoClass>();
			for (; ; )
			{
				var pagePseudoClass = ParsePagePseudoClass();
				if (pagePseudoClass == null)
					break;
				pseudoClasses.Add(pagePseudoClass.Value);
			}
			if (identifier == null && pseudoClasses.Count == 0)
				return null;
			return new PageSelector(identifier, pseudoClasses.ToArray());
		}

		/// <summary>
		/// The value after each selector is consumed whether or not it is a comma. A comma with no
		/// selector after it ends the list quietly rather than flagging an error.
		/// </summary>
		private List<PageSelector> ParsePageSelectorList()
		{
			var selectors = new List<PageSelector>();
			var firstSelector = ParsePageSelector();
			if (firstSelector == null)
				return selectors;
			selectors.Add(firstSelector);
			while (true)
			{
				ConsumeInsignificantWhitespace();
				ConsumeNextValue(); //This will either be a comma, or an opening brace for the declaration block
				if (!CurrentValue.IsToken(TokenType.Comma))
					break;
				ConsumeInsignificantWhitespace();
				var nextSelector = ParsePageSelector();
				if (nextSelector == null)
					break;
				selectors.Add(nextSelector);
			}
			return selectors;
		}

		/// <summary>
		/// Parses ':name', '::name' or ':func(...)'. '::' always means a pseudo-element. With a
		/// single colon, the four legacy names first-line, first-letter, before and after are also
		/// pseudo-elements, while 'selection' is accepted only after '::'. Pseudo-classes are
		/// produced only when baseSelector is null; with a base, only a pseudo-element is accepted.
		/// The snapshot lets a pseudo-element without a base rewind to before the colon.
		/// </summary>
		private SingleElementSelector ParsePseudo(SingleElementSelector baseSelector = null)
		{
			var start = Snapshot();
			if (!PeekNextValue(1).IsToken(TokenType.Colon))
				return null;
			ConsumeNextValue();
			ConsumeNextValue();

			if (CurrentValue.IsToken(TokenType.Colon))
			{
				ConsumeNextValue();
				return CreatePseudoElementSelector(baseSelector, start, CurrentValue.GetTokenValue<string>().ToLowerInvariant());
			}
			if (CurrentValue.IsToken(TokenType.Identifier))
			{
				var text = CurrentValue.GetTokenValue<string>().ToLowerInvariant();
				switch (text)
				{
					case "first-line":
					case "first-letter":
					case "before":
					case "after":
						return CreatePseudoElementSelector(baseSelector, start, text);
				}
				if (baseSelector == null)
					return CreatePseudoClassSelector(text);
			}
			else
			{
				var functionValue = CurrentValue as FunctionComponentValue;
				if (functionValue != null && baseSelector == null)
					return CreatePseudoClassSelector(functionValue);
			}

			OnParseError();
			return null;
		}

		/// <summary>
		/// Parses one complex selector. A simple-selector sequence comes first, followed by
		/// combinator and sequence pairs folded from the left, and then an optional trailing
		/// pseudo-element attached to the whole result.
		/// </summary>
		private SingleElementSelector ParseSelector()
		{
			var sequence = ParseSimpleSelectorSequence();
			if (sequence == null)
			{
				// With no leading sequence, only a pseudo-element can follow. It is given
				// NullSingleElementSelector.Instance as its base, so '::before' on its own parses.
				// Pseudo-classes never reach this point because the sequence parser already
				// accepts them.
				SingleElementSelector emptyPsuedoOnlySelector = ParsePseudo(NullSingleElementSelector.Instance);
				if (emptyPsuedoOnlySelector != null)
					return emptyPsuedoOnlySelector;
				else
					return null; //This is allowed in an invalid selectors group, but not top-level
			}
			var parsed = sequence;
			for (; ; )
			{
				ParserSnapshot beforeCombinatorSnapshot = Snapshot();
				CombinatorType? combinator = ParseCombinator();
				if (combinator == null)
					break;
				sequence = ParseSimpleSelectorSequence();
				// Trailing whitespace is parsed as the descendant (General) combinator. It is
				// rewound so the whitespace stays for the caller, and the selector read so far is
				// returned. Any other combinator with nothing after it, as in 'a >', is an error.
				if (sequence == null)
				{					
					//Combinators can never appear at the end
					if (combinator.Value == CombinatorType.DescendantGeneral)
					{
						Revert(beforeCombinatorSnapshot); //Since the general combinator can never appear at the end
						return parsed;
					}
					OnParseError();
					return null;
				}
				parsed = CreateCombinatorRule(parsed, combinator.Value, sequence);
			}

			SingleElementSelector pseudoSelector = ParsePseudo(parsed);
			if (pseudoSelector != null)
				return pseudoSelector;

			return parsed;
		}

		/// <summary>
		/// Reads at most one type or universal selector, then any number of suffixes. A sequence
		/// with one part is returned alone. For example, 'a.b#c' gives a SimpleSelectorSequence of
		/// a type, a class and an id selector. Null means nothing matched.
		/// </summary>
		private SimpleSelector ParseSimpleSelectorSequence()
		{
			var simpleSelectorsList = new List<SimpleSelector>();

			//Zero or one type/universal selector
			TypeSelector typeSelector = ParseTypeSelector();
			if (typeSelector != null)
				simpleSelectorsList.Add(typeSelector);
			else
			{
				UniversalSelector universalSelector = ParseUniversal();
				if (universalSelector != null)
					simpleSelectorsList.Add(universalSelector);
			}

			//Any number of other simple selectors
			for (; ; )
			{
				SimpleSelector simpleSelector = ParseSimpleSelectorSequenceSuffix();
				if (simpleSelector == null)
					break;
				simpleSelectorsList.Add(simpleSelector);
			}

			if (simpleSelectorsList.Count == 0)
				return null;
			if (simpleSelectorsList.Count == 1)
				return simpleSelectorsList[0];

			return new SimpleSelectorSequence(simpleSelectorsList.ToArray());
		}

		/// <summary>
		/// Negation is tried before ParsePseudo. Otherwise ':not(...)' would reach
		/// CreatePseudoClassSelector's function overload, which does not accept 'not' and flags an
		/// error.
		/// </summary>
		private SimpleSelector ParseSimpleSelectorSequenceSuffix()
		{
			var classSelector = ParseClass();
			if (classSelector != null)
				return classSelector;
			var attributeSelector = ParseAttrib();
			if (attributeSelector != null)
				return attributeSelector;
			var negationSelector = ParseNegation();
			if (negationSelector != null)
				return negationSelector;
			SingleElementSelector singleElementSelector = ParsePseudo();
			if (singleElementSelector != null)
			{
				var simpleSelector = singleElementSelector as SimpleSelector;
				if (simpleSelector == null)
				{
					OnParseError();
					return null;
				}
				return simpleSelector;
			}
			ComponentValue idNameComponentValue = PeekNextValue(1);
			if (idNameComponentValue.IsToken(TokenType.HashId) || idNameComponentValue.IsToken(TokenType.HashUnrestricted))
			{
				ConsumeNextValue();
				return new IdSelector(idNameComponentValue.GetTokenValue<string>());
			}
			return null;
		}

		/// <summary>
		/// The value is consumed only when it converts. A value that does not convert is left in
		/// place, which lets ParseExpression end the chain or report a trailing operator.
		/// </summary>
		private object ParseTerm()
		{
			object value = PeekNextValue(1).ToDeclarationValue(_parseContext, _originalText);
			if (value != null)
			{
				ConsumeNextValue();
				ConsumeInsignificantWhitespace();
			}
			return value;
		}

		/// <summary>
		/// For 'svg|*', the prefix is consumed but no element name follows. The rewind restores the
		/// prefix as well, so ParseUniversal can parse 'svg|*' from the start.
		/// </summary>
		private TypeSelector ParseTypeSelector()
		{
			var start = Snapshot();
			string namespacePrefix = ParseNamespacePrefix();
			string elementName = ParseElementName();
			if (elementName == null)
			{
				Revert(start);
				return null;
			}
			return new TypeSelector(elementName, namespacePrefix);
		}

		/// <summary>
		/// namespacePrefix is null when there is no prefix and an empty string for a bare '|'. When
		/// no '*' follows, any prefix that was read is rewound too.
		/// </summary>
		private UniversalSelector ParseUniversal()
		{
			var start = Snapshot();
			string namespacePrefix = ParseNamespacePrefix();
			ComponentValue nextValue = PeekNextValue(1);
			if (nextValue.IsDelimiter("*"))
			{
				ConsumeNextValue();
				return new UniversalSelector(namespacePrefix);
			}
			Revert(start);
			return null;
		}

		/// <summary>
		/// Reads identifiers of the form '-n-&lt;digits&gt;'. Substring(2) keeps the second dash,
		/// so '-n-5' gives -5. The prefix match ignores case, and the number is parsed with the
		/// current culture.
		/// </summary>
		private bool TryParseDashNDashDigitIdentifier(string identifierName, out int number)
		{
			const string StartPattern = "-n-";
			if (identifierName.StartsWith(StartPattern, StringUtilities.StringComparisonInvariantCultureIgnoreCase))
			{
				string numberText = identifierName.Substring(StartPattern.Length - 1); //Includes the '-'
				if (int.TryParse(numberText, NumberStyles.Integer, CultureInfo.CurrentCulture, out number))
					return true;
			}
			number = 0;
			return false;
		}

		/// <summary>
		/// Accepts a dimension with an int value and a unit of exactly 'n', ignoring case. For
		/// example, '3n' gives 3, while a dimension with a non-int value gives false.
		/// </summary>
		private bool TryParseNDimension(Token dimensionToken, out int number)
		{
			if (!(dimensionToken.Value is int))
			{
				number = 0;
				return false;
			}
			if (!string.Equals(dimensionToken.ValueUnit, "n", StringUtilities.StringComparisonInvariantCultureIgnoreCase))
			{
				number = 0;
				return false;
			}
			number = (int)dimensionToken.Value;
			return true;
		}

		/// <summary>
		/// Reads dimensions such as '3n-2': number is the value, 3, and unitNumber is parsed from
		/// the unit after the 'n', keeping the dash, so it is -2. When only the unit part fails,
		/// number has already been set, but the method returns false.
		/// </summary>
		private bool TryParseNDashDigitDimension(Token dimensionToken, out int number, out int unitNumber)
		{
			const string RestPattern = "n-";
			if (!(dimensionToken.Value is int))
			{
				number = 0;
				unitNumber = 0;
				return false;
			}
			number = (int)dimensionToken.Value;

			if (dimensionToken.ValueUnit.StartsWith(RestPattern, StringUtilities.StringComparisonInvariantCultureIgnoreCase))
			{
				string numberText = dimensionToken.ValueUnit.Substring(RestPattern.Length - 1); //Includes the '-'
				if (int.TryParse(numberText, NumberStyles.Integer, CultureInfo.CurrentCulture, out unitNumber))
					return true;
			}
			unitNumber = 0;
			return false;
		}

		/// <summary>
		/// Reads identifiers of the form 'n-&lt;digits&gt;'. Substring(1) keeps the dash, so 'n-7'
		/// gives -7.
		/// </summary>
		private bool TryParseNDashDigitIdentifier(string identifierName, out int number)
		{
			const string StartPattern = "n-";
			if (identifierName.StartsWith(StartPattern, StringUtilities.StringComparisonInvariantCultureIgnoreCase))
			{
				string numberText = identifierName.Substring(StartPattern.Length - 1); //Includes the '-'
				if (int.TryParse(numberText, NumberStyles.Integer, CultureInfo.CurrentCulture, out number))
					return true;
			}
			number = 0;
			return false;
		}

		/// <summary>
		/// Accepts a dimension whose unit is exactly 'n-', as produced by '3n- 2', where B is the
		/// separate number that follows.
		/// </summary>
		private bool TryParseNDashDimension(Token dimensionToken, out int number)
		{
			if (!(dimensionToken.Value is int))
			{
				number = 0;
				return false;
			}
			if (!string.Equals(dimensionToken.ValueUnit, "n-", StringUtilities.StringComparisonInvariantCultureIgnoreCase))
			{
				number = 0;
				return false;
			}
			number = (int)dimensionToken.Value;
			return true;
		}

		/// <summary>
		/// The check is on the source text, not the value. It succeeds only when the number was
		/// written with an explicit sign, so '+2' and '-2' pass and '2' fails. This is why '3n 2'
		/// matches no An+B form.
		/// </summary>
		private bool TryParseSignedInteger(Token numberToken, out int number)
		{
			if (!(numberToken.Value is int))
			{
				number = 0;
				return false;
			}
			number = (int)numberToken.Value;
			return !CSSUtilities.IsDigit(numberToken.GetText(_originalText)[0]);
		}

		/// <summary>
		/// This is the reverse of TryParseSignedInteger: the source text must start with a digit,
		/// so '2' passes and '+2' fails.
		/// </summary>
		private bool TryParseSignlessInteger(Token numberToken, out int number)
		{
			if (!(numberToken.Value is int))
			{
				number = 0;
				return false;
			}
			number = (int)numberToken.Value;
			return CSSUtilities.IsDigit(numberToken.GetText(_originalText)[0]);
		}

		#endregion //Private Methods

		#region Constructor

		/// <summary>
		/// EOFComponentValue.Instance is the end value given to the base class, and IsEOF checks in
		/// this class compare against it. onSyntaxErrorAction is optional; child parsers are given
		/// the parent's OnParseError.
		/// </summary>
		public CSSComponentValueParser(CSSParseContext parseContext, List<ComponentValue> values, string originalText, Action onSyntaxErrorAction = null )
			: base(values, EOFComponentValue.Instance)
		{
			_onSyntaxErrorAction = onSyntaxErrorAction;
			_originalText = originalText;
			_parseContext = parseContext;
		}
		#endregion //Constructor

		#region Nested Types

		/// <summary>
		/// Pairs a significant An+B token with whether whitespace followed it. The An+B parsers use
		/// the flag to reject a sign separated from its 'n'.
		/// </summary>
		private class ComponentValueInfo
		{
			public bool HasTrailingWhitespace;
			public readonly ComponentValue Value;

			public ComponentValueInfo(ComponentValue value, bool hasTrailingWhitespace = false)
			{
				Value = value;
				HasTrailingWhitespace = hasTrailingWhitespace;
			}
		}
		#endregion //Nested Types

		#region Properties

		/// <summary>
		/// Only OnParseError sets this, and nothing in this class sets it back to false, so one
		/// error marks the parser for the rest of its use.
		/// </summary>
		public bool HasParseError { get; private set; }

		#endregion //Properties

		#region Member Variables

		private readonly Action _onSyntaxErrorAction;
		/// <summary>
		/// The source text the tokens came from. The signed and signless integer checks read a
		/// token's raw text from it, and it is passed on to the value conversions and child
		/// parsers.
		/// </summary>
		private readonly string _originalText;
		private readonly CSSParseContext _parseContext;

		private const string AnyNamespaceDelimiter = "*";
		private const string NamespaceSeparator  = "|";
		private const string NegativeSignText = "-";
		private const string PositiveSignText = "+";

		#endregion //Member Variables

		/// <summary>
		/// What each member stands for, as read by ParseCombinator: DescendantDirect is '&gt;',
		/// DescendantGeneral is whitespace, SiblingDirect is '+' and SiblingGeneral is '~'.
		/// </summary>
		enum CombinatorType : byte
		{
			DescendantDirect,
			DescendantGeneral,
			SiblingDirect,
			SiblingGeneral
		}
	}
}
