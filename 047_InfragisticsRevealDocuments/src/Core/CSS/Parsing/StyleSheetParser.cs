using Infragistics.Reveal.Documents.Core.CSS.Declarations;
using Infragistics.Reveal.Documents.Core.CSS.Rules;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;

namespace Infragistics.Reveal.Documents.Core.CSS.Parsing
{
	/// <summary>
	/// Turns tokens into rules using one token of lookahead and a reconsume flag, so a consumer can
	/// hand the current token back to the next one.
	/// </summary>
	internal class StyleSheetParser
	{
		private readonly ParseContext _context;
		private Token _currentInputToken;
		private Token _nextInputToken;
		private bool _shouldReconsumeCurrentInputToken;
		private readonly ITokenizer _tokenizer;
		public static System.Text.Encoding Encoding1252 = Utilities.EncodingGetEncoding(1252); //Minimize deprecation warning

		private StyleSheetParser( ParseContext context, ITokenizer tokenizer )
		{
			_context = context;
			_tokenizer = tokenizer;

			// Primes the lookahead so the first ConsumeNextInputToken has a token to move into
			// current.
			_nextInputToken = _tokenizer.ConsumeToken();
		}

		public static StyleDeclarationBlock ParseCSSAttribute( string attributeValue, Uri baseUri = null )
		{
			CSSParseContext context = new CSSParseContext(new ParseContext(), attributeValue, baseUri );
			Tokenizer tokenizer = new Tokenizer( attributeValue );
			StyleSheetParser parser = new StyleSheetParser( context.ParseContext, tokenizer );

			List< ComponentValue > values = parser.ParseStyleAttribute();
			CSSComponentValueParser componentValueParser = new CSSComponentValueParser( context, values, attributeValue );
			// An inline style has no owning rule, so the block is created with none.
			StyleDeclarationBlock block = new StyleDeclarationBlock( null );
			componentValueParser.ParseDeclarationBlock( block );
			return block;
		}

		public static bool ParseCSSRules(RuleList rules, CSSParseContext context, ITokenizer tokenizer)
		{
			var parser = new StyleSheetParser(context.ParseContext, tokenizer);
			StyleSheetInternal internalStyleSheet = parser.ParseStyleSheet();

			if (internalStyleSheet == null)
			{
				return false;
			}

			// Rules that fail to convert are skipped silently; false is returned only when the
			// sheet itself cannot be parsed.
			foreach (RuleInternal rule in internalStyleSheet.Rules)
			{
				Rule cssRule = rule.ToCSSRule(context);
				if (cssRule != null)
				{
					rules.Add(cssRule);
				}
			}
			return true;
		}

		public static CSSStyleSheet ParseCSSStyleSheet(ParseContext context, Stream styleSheetStream, Uri baseUri = null)
		{
			// DetectEncoding leaves the stream positioned after any byte order mark, so the reader
			// never sees it.
			StreamReader reader = new StreamReader(styleSheetStream, DetectEncoding(context, styleSheetStream));
			return StyleSheetParser.ParseCSSStyleSheet(context, reader.ReadToEnd(), baseUri);
		}

		public static CSSStyleSheet ParseCSSStyleSheet(ParseContext context, string styleSheetContent, Uri baseUri = null)
		{
			return StyleSheetParser.ParseCSSStyleSheet(new CSSParseContext(context, styleSheetContent, baseUri), new Tokenizer(styleSheetContent));
		}

		private static CSSStyleSheet ParseCSSStyleSheet(CSSParseContext context, ITokenizer tokenizer)
		{
			var styleSheet = new CSSStyleSheet();
			var rules = styleSheet.Rules;

			// A sheet reached through a nested context keeps its outer owner; only a top-level
			// call makes this sheet the owner.
			if (context.OwningStyleSheet == null)
			{
				context.OwningStyleSheet = styleSheet;
			}

			if (!StyleSheetParser.ParseCSSRules(rules, context, tokenizer))
			{
				return null;
			}

			// Only imports at the head of the sheet, after any charset rules, are loaded; the
			// first other rule stops the scan.
			foreach (Rule rule in rules)
			{
				if (rule is CharsetRule)
				{
					continue;
				}
				ImportRule import = rule as ImportRule;
				if (import == null)
				{
					break;
				}

				import.LoadStyleSheet(styleSheet, context.ParseContext.FilePathResolved, context.BaseUri);
			}

			return styleSheet;
		}

		private AtRuleInternal ConsumeAtRule()
		{
			var rule = new AtRuleInternal();

			while ( true )
			{
				this.ConsumeNextInputToken();

				switch ( _currentInputToken.Type )
				{
					case TokenType.EOF:
						return rule;
					case TokenType.Semicolon:
						// Should have consumed to the first semicolon token but otherwise ignore
						rule.AddPreludeValue( new PreservedToken( _currentInputToken ) );
						return rule;
					case TokenType.OpenBrace:
						// Consume a simple block and exit
						rule.Block = this.ConsumeSimpleBlock( _currentInputToken );
						return rule;
					default:
						// Reconsume and consume a component value to store in the at-rule
						this.ReconsumeCurrentInputToken();
						rule.AddPreludeValue( this.ConsumeComponentValue() );
						break;
				}
			}
		}

		private ComponentValue ConsumeComponentValue()
		{
			this.ConsumeNextInputToken();

			switch ( _currentInputToken.Type )
			{
				case TokenType.OpenBracket:
				case TokenType.OpenParen:
				case TokenType.OpenBrace:
					return ConsumeSimpleBlock( _currentInputToken );
				case TokenType.Function:
					return ConsumeFunction();
				default:
					return new PreservedToken( _currentInputToken );
			}
		}

		private FunctionComponentValue ConsumeFunction()
		{
			var function = new FunctionComponentValue( _currentInputToken );

			while ( true )
			{
				this.ConsumeNextInputToken();

				switch ( _currentInputToken.Type )
				{
				case TokenType.EOF:
				case TokenType.CloseParen:
					return function;
				default:
					this.ReconsumeCurrentInputToken();
					function.Arguments.Add( this.ConsumeComponentValue() );
					break;
				}
			}
		}

		/// <summary>
		/// When reconsume is set, the current token is returned again and the lookahead is not
		/// advanced.
		/// </summary>
		private void ConsumeNextInputToken()
		{
			if ( _shouldReconsumeCurrentInputToken )
			{
				_shouldReconsumeCurrentInputToken = false;
				return;
			}

			_currentInputToken = _nextInputToken;
			_nextInputToken = _tokenizer.ConsumeToken();
		}

		private RuleInternal ConsumeQualifiedRule()
		{
			var rule = new QualifiedRuleInternal();

			while ( true )
			{
				this.ConsumeNextInputToken();

				switch ( _currentInputToken.Type )
				{
					case TokenType.EOF:
						// This is can NOT be valid, SHOULD be a parsing error value and ignore the rule
						return null;
					case TokenType.OpenBrace:
						// Consume a simple block and exit
						rule.Block = this.ConsumeSimpleBlock( _currentInputToken );
						return rule;
					default:
						// Reconsume and consume a component value to store in the rule
						this.ReconsumeCurrentInputToken();
						rule.AddPreludeValue( this.ConsumeComponentValue() );
						break;
				}
			}
		}

		private List< RuleInternal > ConsumeRulesList( bool topLevel )
		{
			var rules = new List< RuleInternal >();

			while ( true )
			{
				this.ConsumeNextInputToken();
				
				switch ( _currentInputToken.Type )
				{
				case TokenType.EOF:
					return rules;
				case TokenType.Whitespace:
					// ignored
					continue;
				case TokenType.AtKeyword:
					// consume an at-rule and store it
					this.ReconsumeCurrentInputToken();
					AtRuleInternal atRule = ConsumeAtRule();
					if ( atRule != null )
					{
						rules.Add( atRule );
					}
					break;
				case TokenType.CDO:
				case TokenType.CDC:
					// At top level HTML comment markers are skipped; inside nested lists they
					// start a qualified rule.
					if ( topLevel )
					{
						// ignored
						continue;
					}
					// NOTE: this appears to be a typo in the specification - 'The task returned from consume a list of rules: Repeatedly consume the next input token until a CDO token or EOF'
					// change: 'Repeatedly consume the next input token until a CDO/CDC token or EOF'
					this.ReconsumeCurrentInputToken();
					RuleInternal qual = this.ConsumeQualifiedRule();
					if ( qual != null )
					{
						rules.Add( qual );
					}
					break;
				default:
					// reconsume and consume a qualified rule
					this.ReconsumeCurrentInputToken();
					RuleInternal qualifiedRule = this.ConsumeQualifiedRule();
					if ( qualifiedRule != null )
					{
						rules.Add( qualifiedRule );
					}
					break;
				}
			}
		}

		private SimpleBlock ConsumeSimpleBlock( Token startToken )
		{
			TokenType endType = CSSUtilities.GetBlockEndType( startToken.Type );
			var block = new SimpleBlock( startToken );

			while ( true )
			{
				this.ConsumeNextInputToken();

				// NOTE: specification states that this should return as long as the block type matches but
				// that will exhaust the tokenizer incorrectly - if there are nested values that have the
				// same starting and ending token (e.g. { { } } the outer block would find the first } token
				// and end rather than moving to the outer and ending on the second token).
				if ( _currentInputToken.Type == endType || _currentInputToken.Type == TokenType.EOF )
				{
					return block;
				}

				this.ReconsumeCurrentInputToken();
				block.Values.Add( this.ConsumeComponentValue() );
			}
		}

		private static Encoding DetectEncoding( ParseContext context, Stream styleSheetStream )
		{
			// first try to detect the encoding through bytes inside the stream
			Encoding encoding = null;
			// Stream must be seekable: it is rewound to its start, or to just past a found byte
			// order mark.
			long startPosition = styleSheetStream.Position;
			byte[] preamble = new byte[3];

			int bytesRead = styleSheetStream.Read(preamble, 0, preamble.Length);
			// FF FE is UTF-16 little endian, FE FF big endian, EF BB BF UTF-8; the two-byte marks
			// are tested first.
			if (bytesRead >= 2)
			{
				if (255 == preamble[0] && 254 == preamble[1])
				{
					startPosition += 2;
					encoding = Encoding.Unicode;
				}
				else if (254 == preamble[0] && 255 == preamble[1])
				{
					startPosition += 2;
					encoding = Encoding.BigEndianUnicode;
				}
				else if (bytesRead >= 3 && 239 == preamble[0] && 187 == preamble[1] && 191 == preamble[2])
				{
					startPosition += 3;
					encoding = Encoding.UTF8;
				}
			}

			styleSheetStream.Seek(startPosition, SeekOrigin.Begin);
			if (encoding == null)
			{
				encoding = DetermineFallbackEncoding(context, styleSheetStream);
				styleSheetStream.Seek(startPosition, SeekOrigin.Begin);
			}
			return encoding;
		}

		private static Encoding DetermineFallbackEncoding( ParseContext context, Stream styleSheetStream )
		{
			// if the fallback encoding is set via streamReader constructor that encoding should take precedence
			if (context.HttpEncoding != null)
			{
				return context.HttpEncoding;
			}

			// Pre-scan the file for an encoding as per: http://dev.w3.org/csswg/css-syntax/#@charset-rule
			const string CharsetRuleValue = "@charset \"";
			byte[] opening = new byte[CharsetRuleValue.Length];
			// The stream is not rewound here; DetectEncoding seeks back after this returns.
			if (CharsetRuleValue.Length == styleSheetStream.Read(opening, 0, opening.Length))
			{
				if (opening[0] == '@' &&
					opening[1] == 'c' &&
					opening[2] == 'h' &&
					opening[3] == 'a' &&
					opening[4] == 'r' &&
					opening[5] == 's' &&
					opening[6] == 'e' &&
					opening[7] == 't' &&
					opening[8] == ' ' &&
					opening[9] == '"')
				{
					var encodingQueue = new List<byte>();
					// Name bytes are gathered up to a closing quote that must be followed by a
					// semicolon; anything else, or an unknown name, falls through to the
					// environment encoding.
					while (styleSheetStream.Position < styleSheetStream.Length - 1)
					{
						byte b = (byte)styleSheetStream.ReadByte();
						if (b == '"')
						{
							b = (byte)styleSheetStream.ReadByte();
							if (b != ';')
							{
								break;
							}

							try {
								// The name bytes are read as single-byte text, e.g. "utf-8" gives
								// the string utf-8.
								var encoding = Encoding.GetEncoding(Encoding1252.GetString(encodingQueue.ToArray()));
								var webName = Utilities.EncodingGetWebName(encoding);
								// If the specified encoding is UTF-16 (i.e. it is big-endian or little-endian) use UTF-8 instead
								return String.Equals(webName, "utf-16", StringUtilities.StringComparisonInvariantCultureIgnoreCase)
									|| String.Equals(webName, "utf-16be", StringUtilities.StringComparisonInvariantCultureIgnoreCase)
									? Encoding.UTF8
									: encoding;
							}
							catch
							{
								break;
							}
						}

						encodingQueue.Add(b);
					}
				}
			}

			// Falls back to the referring sheet, then the link element's charset or document
			// encoding, then UTF-8.
			return GetEnvironmentEncoding(context) ?? Encoding.UTF8;
		}

		private static Encoding GetEnvironmentEncoding( ParseContext context )
		{
			//CSSP3-25: We exclusively return the element/data encding tyle
			if (context.ReferringStyleSheet != null)
			{
				return context.ReferringStyleSheet.Encoding;
			}
			
			var attributeNode = context.LinkNode;
			if ( attributeNode != null )
			{
				string charsetAttribute = attributeNode.GetAttributeValue( "charset", null );
				if ( charsetAttribute != null )
				{
					try
					{
						Encoding encoding = Encoding.GetEncoding( charsetAttribute );
						return encoding;
					}
					catch
					{
						// if the encoding is not supported just keep going
					}
				}

				return attributeNode.OwnerDocument.Encoding;
			}

			return null;
		}

		/// <summary>
		/// An inline style has no rules, so the whole attribute is taken as one run of component
		/// values up to end of input.
		/// </summary>
		private List<ComponentValue> ParseStyleAttribute()
		{
			var r = new List<ComponentValue>();

			while ( true )
			{
				this.ConsumeNextInputToken();

				switch ( _currentInputToken.Type )
				{
					case TokenType.EOF:
						return r;
					default:
						this.ReconsumeCurrentInputToken();
						r.Add( this.ConsumeComponentValue() );
						break;
				}
			}
		}

		private StyleSheetInternal ParseStyleSheet()
		{
			StyleSheetInternal styleSheet = new StyleSheetInternal();
			styleSheet.Rules = this.ConsumeRulesList( true );
			return styleSheet;
		}

		private void ReconsumeCurrentInputToken()
		{
			_shouldReconsumeCurrentInputToken = true;
		}
	}
}
