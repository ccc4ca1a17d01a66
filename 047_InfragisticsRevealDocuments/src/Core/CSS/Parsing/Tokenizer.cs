/*
 * Turns a CSS string into Token values one at a time. Each ConsumeToken call reads the next code
 * point, dispatches on it, and hands off to helpers for names, numbers, strings, URLs, escapes and
 * unicode ranges; once the input runs out it returns Token.EOFToken. All helpers share one cursor
 * made of _nextIndex, _currentChar and a reconsume flag: ConsumeNextCodePoint advances it,
 * ReconsumeCurrentInputCodePoint makes the next consume return the same character again, and
 * PeekCodePoint looks ahead without moving it. Input is normalized as it is read, so CR, CRLF and
 * form feed arrive as '\n', NUL as U+FFFD, and the end of input as '\0'.
 */
using System;
using System.Linq;
using System.Text;
using System.Windows;
using Infragistics.Reveal.Documents.Core.BinaryUtilities;
using Infragistics.Reveal.Documents.Core.Text;
using System.Globalization;


namespace Infragistics.Reveal.Documents.Core.CSS.Parsing
{
	/// <summary>
	/// A preprocessor for CSS input that returns each unit of CSS text as a <see cref="Token"/>.
	/// </summary>
	/// <remarks>
	/// <para class="body">
	/// <see cref="Tokenizer"/> implements the tokenization algorithm presented by the W3C to group a CSS string into 
	/// usable units. These units are then handed off to the <see cref="Parser"/> to create CSS objects.
	/// An instance of a <see cref="Tokenizer"/> is passed to the <see cref="Parser"/>'s constructor.
	/// </para>
	/// <para class="body">
	/// The <see cref="Tokenizer"/> handles character processing, by handling whitespace and relying on the fact that CSS identifiers
	/// may contain backslash characters to escape a character, it allows the <see cref="Parser"/> to focus only on parsing the tokens 
	/// without having to worry about lower level details of the CSS text.
	/// Each token is returned as a <see cref="Token"/> value.
	/// </para>
	/// </remarks>
	internal class Tokenizer : ITokenizer {
		#region Construction & Destruction
		/// <summary>
		/// Constructs a new instance of <see cref="Tokenizer"/> with a copy of the specified CSS text.
		/// </summary>
		/// <param name="styleSheetContent">The content to e tokenized.</param>
		public Tokenizer(string styleSheetContent) {
			_builder = new StringBuilder();
			_nextIndex = 0;
			// Nothing has been read yet; _currentChar is only set by the first
			// ConsumeNextCodePoint.
			_styleSheetContent = styleSheetContent;
		}
		#endregion Construction & Destruction
		#region Private Methods

        public Token ConsumeToken()
		{
			// Taken before consuming, so each token built directly in this switch starts at its
			// first character. Helpers that push that character back compute their own start,
			// which lands on the same index because of the reconsume flag.
			var initialIndex = this.GetNextIndex();

			this.ConsumeNextCodePoint();
			var current = _currentChar;
			switch (current) {
				case '\"':
					return ConsumeStringToken(current);
				case '#':
					// A '#' starts a hash only when the next character fits a name or begins an
					// escape. The name is stored without the '#', so "#fff" gives the value "fff".
					// HashId marks names that could also start an identifier, so "#1a" stays
					// HashUnrestricted.
					if (CSSUtilities.IsNameCodePoint(PeekCodePoint(1)) || CSSUtilities.IsValidEscape(PeekCodePoint(1), PeekCodePoint(2))) {
						TokenType type = TokenType.HashUnrestricted;
						if (CSSUtilities.IsIdentifierStart(PeekCodePoint(1), PeekCodePoint(2), PeekCodePoint(3))) {
							type = TokenType.HashId;
						}
						var name = this.ConsumeName();
						return new Token(type, initialIndex, this.GetNextIndex() - initialIndex, name);
					}
					return new Token(TokenType.Delim, initialIndex, this.GetNextIndex() - initialIndex, "#");
				case 'U':
				case 'u':
					// Only "u+" or "U+" followed by a hex digit or '?' is a unicode range, and the
					// '+' is consumed here so the range reader starts at the first digit.
					// Otherwise the 'u' is pushed back and read as the start of an identifier.
					if (PeekCodePoint(1) == '+') {
						if (CSSUtilities.IsHexDigit(PeekCodePoint(2)) || PeekCodePoint(2) == '?') {
							ConsumeNextCodePoint();
							return ConsumeUnicodeRangeToken();
						}
					}
					this.ReconsumeCurrentInputCodePoint();
					return ConsumeIdentifierLikeToken();
			// Two-character match operators ($=, *=, ^=, ~=, |=, ||) consume their second
			// character, so the token length is 2. A lone character falls back to a Delim whose
			// value is that character.
			case '$':
				if (PeekCodePoint(1) == '=') {
					ConsumeNextCodePoint();
					return new Token(TokenType.SuffixMatch, initialIndex, this.GetNextIndex() - initialIndex);
				} else {
					return new Token(TokenType.Delim, initialIndex, this.GetNextIndex() - initialIndex, "$");
				}
				case '\'':
					return ConsumeStringToken(current);
				case '(':
					return new Token(TokenType.LeftParenthesis, initialIndex, GetNextIndex() - initialIndex);
				case ')':
					return new Token(TokenType.RightParenthesis, initialIndex, GetNextIndex() - initialIndex);
				case '*':
					if (PeekCodePoint(1) == '=') {
						ConsumeNextCodePoint();
						return new Token(TokenType.SubstringMatch, initialIndex, this.GetNextIndex() - initialIndex);
					} else {
						return new Token(TokenType.Delim, initialIndex, this.GetNextIndex() - initialIndex, "*");
					}
			case '+':
				// When IsNumberStart accepts '+' together with the next two characters, the '+' is
				// pushed back so that ConsumeNumber includes the sign in the text it parses; for
				// example, "+3" gives Number 3.
				if (CSSUtilities.IsNumberStart(_currentChar, PeekCodePoint(1), PeekCodePoint(2)))
				{
					this.ReconsumeCurrentInputCodePoint();
					return this.ConsumeNumericToken();
				}
				else
				{
					return new Token(TokenType.Delim, initialIndex, this.GetNextIndex() - initialIndex, "+");
				}
				case ',':
					return new Token(TokenType.Comma, initialIndex, GetNextIndex() - initialIndex);
				case '-':
					// The order matters. "-5" must be tried as a number before "-x" is tried as an
					// identifier, and "-->" only after both fail.
					if (CSSUtilities.IsNumberStart(_currentChar, PeekCodePoint(1), PeekCodePoint(2))) {
						this.ReconsumeCurrentInputCodePoint();
						return this.ConsumeNumericToken();
					} else if (CSSUtilities.IsIdentifierStart(_currentChar, PeekCodePoint(1), PeekCodePoint(2))) {
						this.ReconsumeCurrentInputCodePoint();
						return ConsumeIdentifierLikeToken();
					} else if (PeekCodePoint(1) == '-' && PeekCodePoint(2) == '>') {
						this.ConsumeNextCodePoint();
						this.ConsumeNextCodePoint();
						return new Token(TokenType.CloseHtmlComment, initialIndex, this.GetNextIndex() - initialIndex);
					}
					return new Token(TokenType.Delim, initialIndex, this.GetNextIndex() - initialIndex, "-");
				case '.':
					// A leading '.' accepted as a number start is pushed back and parsed with the
					// digits, so ".5" gives Double 0.5.
					if (CSSUtilities.IsNumberStart(_currentChar, PeekCodePoint(1), PeekCodePoint(2))) {
						this.ReconsumeCurrentInputCodePoint();
						return this.ConsumeNumericToken();
					}
					return new Token(TokenType.Delim, initialIndex, this.GetNextIndex() - initialIndex, ".");
				case '/':
					// A comment is skipped entirely and the method calls itself for the next
					// token, so comments never reach the parser and the returned token starts
					// after the comment. An unterminated comment runs to the end of input, and the
					// recursive call then returns Token.EOFToken.
					if (PeekCodePoint(1) == '*') {
						ConsumeNextCodePoint();
						bool exit = true;
						while (exit) {
							ConsumeNextCodePoint();
							current = _currentChar;
							switch (current) {
								case '*':
									if (PeekCodePoint(1) == '/') {
										ConsumeNextCodePoint();
										exit = false;
									}
									break;
								case '\0': 
									exit = false;
									break;
							}
						}
						return this.ConsumeToken();
					}
					return new Token(TokenType.Delim, initialIndex, this.GetNextIndex() - initialIndex, "/");
				case ':':
					return new Token(TokenType.Colon, initialIndex, GetNextIndex() - initialIndex);
				case ';':
					return new Token(TokenType.Semicolon, initialIndex, GetNextIndex() - initialIndex);
				case '<':
					// "<!--" needs three characters of lookahead; all three are consumed, so the
					// token covers four characters.
					if (this.PeekCodePoint(1) == '!' && PeekCodePoint(2) == '-' && PeekCodePoint(3) == '-') {
						ConsumeNextCodePoint();
						ConsumeNextCodePoint();
						ConsumeNextCodePoint();
						return new Token(TokenType.OpenHtmlComment, initialIndex, GetNextIndex() - initialIndex);
					}
					return new Token(TokenType.Delim, initialIndex, GetNextIndex() - initialIndex, "<");
				case '@':
					// The name is stored without the '@', so "@media" gives an AtKeyword whose
					// value is "media".
					if (CSSUtilities.IsIdentifierStart(PeekCodePoint(1), PeekCodePoint(2), PeekCodePoint(3))) {
						var name = ConsumeName();
						return new Token(TokenType.AtKeyword, initialIndex, GetNextIndex() - initialIndex, name);
					}
					return new Token(TokenType.Delim, initialIndex, GetNextIndex() - initialIndex, "@");
				case '[':
					return new Token(TokenType.LeftSquareBracket, initialIndex, GetNextIndex() - initialIndex);
				case '\\':
					// When the backslash forms a valid escape with the next character, it is
					// pushed back so that ConsumeName decodes the escape as part of an identifier.
					if (CSSUtilities.IsValidEscape(_currentChar, PeekCodePoint(1))) {
						this.ReconsumeCurrentInputCodePoint();
						return ConsumeIdentifierLikeToken();
					} else {
						this.OnParseError();
						return new Token(TokenType.Delim, initialIndex, GetNextIndex() - initialIndex, "\\");
					}
				case ']':
					return new Token(TokenType.RightSquareBracket, initialIndex, GetNextIndex() - initialIndex);
				case '^':
					if (PeekCodePoint(1) == '=') {
						ConsumeNextCodePoint();
						return new Token(TokenType.PrefixMatch, initialIndex, this.GetNextIndex() - initialIndex);
					} else {
						return new Token(TokenType.Delim, initialIndex, this.GetNextIndex() - initialIndex, "^");
					}
				case '{':
					return new Token(TokenType.LeftCurlyBracket, initialIndex, GetNextIndex() - initialIndex);
				case '}':
					return new Token(TokenType.RightCurlyBracket, initialIndex, GetNextIndex() - initialIndex);
				case '|':
					switch (PeekCodePoint(1)) {
						case '=':
							ConsumeNextCodePoint();
							return new Token(TokenType.DashMatch, initialIndex, GetNextIndex() - initialIndex);
						case '|':
							ConsumeNextCodePoint();
							return new Token(TokenType.Column, initialIndex, GetNextIndex() - initialIndex);
						default:
							return new Token(TokenType.Delim, initialIndex, GetNextIndex() - initialIndex, "|");
					}
				case '~':
					if (PeekCodePoint(1) == '=') {
						ConsumeNextCodePoint();
						return new Token(TokenType.IncludeMatch, initialIndex, GetNextIndex() - initialIndex);
					}
					return new Token(TokenType.Delim, initialIndex, GetNextIndex() - initialIndex, "~");
				// Real NUL characters in the input are turned into U+FFFD while reading, so '\0'
				// here can only be the end-of-input marker.
				case '\0':
					return Token.EOFToken;
				default:
					// A run of whitespace of any length becomes a single Whitespace token.
					if (CSSUtilities.IsWhitespace(_currentChar))
					{
						this.ConsumeAllWhitespace();
						return new Token(TokenType.Whitespace, initialIndex, this.GetNextIndex() - initialIndex);
					}
					else if (CSSUtilities.IsDigit(_currentChar))
					{
						this.ReconsumeCurrentInputCodePoint();
						return this.ConsumeNumericToken();
					}
					else if (CSSUtilities.IsNameStartCodePoint(_currentChar))
					{
						this.ReconsumeCurrentInputCodePoint();
						return this.ConsumeIdentifierLikeToken();
					}
					// Any other character, such as '!' or '=', becomes a one-character Delim.
					return new Token(TokenType.Delim, initialIndex, GetNextIndex() - initialIndex, _currentChar.ToString());
			}

		}
        
		private void ConsumeAllWhitespace()
        {
			// The loop always consumes at least one character, and the first non-whitespace
			// character it reads is pushed back so the caller's next consume sees it.
			do {
				this.ConsumeNextCodePoint();
			} while (CSSUtilities.IsWhitespace(_currentChar));
			this.ReconsumeCurrentInputCodePoint();
        }

		/// <summary>
		/// Called with the backslash as the current character, and decodes the escape after it. Up
		/// to six hex digits are read as a code point, and one whitespace character after them is
		/// swallowed: a backslash followed by "41 b" yields 'A' and leaves 'b' next. Zero, values
		/// above U+FFFF and surrogate values become U+FFFD, because the result must fit in one
		/// char. A non-hex character is returned as itself, and end of input gives U+FFFD.
		/// </summary>
		private char ConsumeEscapedCodePoint() {
			this.ConsumeNextCodePoint();
			if (CSSUtilities.IsHexDigit(_currentChar)) {
				var index = GetNextIndex() - 1;
				var count = 0;
				var digits = 0;
				do {
					count++;
					this.ConsumeNextCodePoint();
				} while (++digits != MaxHexDigitCount && CSSUtilities.IsHexDigit(_currentChar));
				if (!CSSUtilities.IsWhitespace(_currentChar)) {
					this.ReconsumeCurrentInputCodePoint();
				}
				// index was taken one before the cursor, so the substring starts at the first hex
				// digit and spans count digits.
				var unicodeValue = Int32.Parse(_styleSheetContent.Substring(index, count), System.Globalization.NumberStyles.HexNumber, CultureInfo.InvariantCulture);
				if (unicodeValue == 0 || char.MaxValue < unicodeValue || CSSUtilities.IsSurrogateCodePoint((char)unicodeValue)) {
					return '\uFFFD';
				} else {
					return (char)unicodeValue;
				}
			} else {
				if (_currentChar == EOFCodePoint) {
					return '\uFFFD';
				} else {
					return _currentChar;
				}
			}
		}
		/// <summary>
		/// Consumes a point of input as an identifier or function like token.
		/// <see href="http://dev.w3.org/csswg/css3-syntax/#consume-an-ident-like-token">CSS Syntax Module Level 3 - 4.3.4. Consume an ident-like token</see>
		/// </summary>
		/// <returns></returns>
		private Token ConsumeIdentifierLikeToken() {
			// The caller pushed the first character back, so this start is that character's
			// position.
			var initialIndex = GetNextIndex();
			var name = this.ConsumeName();
            Token token;
			// A name followed directly by '(' is a function, and the '(' is consumed into the
			// token, so "rgb(" gives Function "rgb". The name "url", in any letter case, goes
			// instead to ConsumeUrlToken, which returns a URL or BadURL token.
			if (PeekCodePoint(1) == '(') {
				this.ConsumeNextCodePoint();
				if (string.Equals(name, "url", StringUtilities.StringComparisonInvariantCultureIgnoreCase)) {
					token = this.ConsumeUrlToken();
				} else {
					token = new Token(TokenType.Function, initialIndex, this.GetNextIndex() - initialIndex, name);
				}
			} else {
				token = new Token(TokenType.Ident, initialIndex, this.GetNextIndex() - initialIndex, name);
			}

			return token;
		}
		/// <summary>
		/// Appends name characters and decoded escapes until a character fits neither, then pushes
		/// that character back so it starts the next token. The text becomes a string before
		/// returning, because other helpers clear the same builder.
		/// </summary>
		private string ConsumeName() {
			_builder.Clear();
			while (true) {
				this.ConsumeNextCodePoint();
				if (CSSUtilities.IsNameCodePoint(_currentChar)) {
					_builder.Append(_currentChar);
				} else if (CSSUtilities.IsValidEscape(_currentChar, PeekCodePoint(1))) {
					_builder.Append(this.ConsumeEscapedCodePoint());
				} else {
					break;
				}
			}
			this.ReconsumeCurrentInputCodePoint();
			return _builder.ToString();
		}

		/// <summary>
		/// If a character was pushed back, clearing the flag is enough, since _currentChar still
		/// holds it. Otherwise the next normalized character is read and _nextIndex moves past it;
		/// that is two positions for CRLF.
		/// </summary>
		private void ConsumeNextCodePoint() {
			if (_shouldReconsumeCurrentCodePoint) {
				_shouldReconsumeCurrentCodePoint = false;
			} else {
				_currentChar = PeekCodePointHelper(1, ref _nextIndex);
			}
		}

		private object ConsumeNumber() {
			_builder.Clear();
			bool isInteger = true;
			// The caller pushed the first character back, so PeekCodePoint(1) here returns that
			// character itself.
			var next = PeekCodePoint(1);
			if (next == '+' || next == '-') {
				this.ConsumeNextCodePoint();
				_builder.Append(next);
			}
            while (CSSUtilities.IsDigit(PeekCodePoint(1))) {
                this.ConsumeNextCodePoint();
                _builder.Append(_currentChar);
            }
            // A fraction is taken only when a digit follows the '.', so "1." stops before the '.'
            // and leaves it for the next token.
            if (PeekCodePoint(1) == '.' && CSSUtilities.IsDigit(PeekCodePoint(2))) {
                this.ConsumeNextCodePoint();
                _builder.Append(_currentChar);
                this.ConsumeNextCodePoint();
                _builder.Append(_currentChar);
                isInteger = false;
                while (CSSUtilities.IsDigit(PeekCodePoint(1))) {
                    this.ConsumeNextCodePoint();
                    _builder.Append(_currentChar);
                }
			}
			next = PeekCodePoint(1);
			// An exponent is taken only when 'e' or 'E' is followed by a digit, or by a sign and
			// then a digit. So "2em" stops before the 'e', while "-12.5e3" is parsed as Double
			// -12500.
			if (next == 'E' || next == 'e') {
				var count = -1;
				var next2 = PeekCodePoint(2);
				var next3 = PeekCodePoint(3);
				if (CSSUtilities.IsDigit(next2)) {
					count = 2;
				} else if (next2 == '+' || next2 == '-') {
					if (CSSUtilities.IsDigit(next3)) {
						count = 3;
					}
				}
				if (count != -1) {
					// count covers either the 'e' and one digit, or the 'e', its sign and one
					// digit.
					for (int i = 0; i < count; i++) {
						this.ConsumeNextCodePoint();
						_builder.Append(_currentChar);
					}
					isInteger = false;
					while (CSSUtilities.IsDigit(PeekCodePoint(1))) {
						this.ConsumeNextCodePoint();
						_builder.Append(_currentChar);
					}
				}
			}
			// A number without a fraction or exponent is boxed as Int32, and anything else as
			// Double. Integer text too large for Int32 is also boxed as Double.
			int intValue;
			if (isInteger && Int32.TryParse(_builder.ToString(), NumberStyles.Integer, CultureInfo.InvariantCulture, out intValue)) {
				return intValue;
			} else {
				return Double.Parse(_builder.ToString(), NumberStyles.Float, CultureInfo.InvariantCulture);
			}
		}

		/// <summary>
		/// Consume a point of input as a numeric token.
		/// </summary>
		/// <returns></returns>
		private Token ConsumeNumericToken() {
			var initialIndex = GetNextIndex();
			object value = this.ConsumeNumber();
			var next = PeekCodePoint(1);
			// A following identifier start makes a Dimension with that name as the unit, e.g.
			// "10px". A following '%' is consumed and makes a Percentage, so "7%" gives Int32 7.
			// Anything else leaves a plain Number.
			if (CSSUtilities.IsIdentifierStart(next, PeekCodePoint(2), PeekCodePoint(3))) {
				string unit = this.ConsumeName();
				return new Token(TokenType.Dimension, initialIndex, this.GetNextIndex() - initialIndex, value, unit);
			} else if (next == '%') {
				this.ConsumeNextCodePoint();
				return new Token(TokenType.Percentage, initialIndex, this.GetNextIndex() - initialIndex, value);
			}
			return new Token(TokenType.Number, initialIndex, this.GetNextIndex() - initialIndex, value);
		}

		/// <summary>
		/// Skips to the closing ')' or the end of input so the rest of a malformed url( is not
		/// tokenized. Escapes are decoded and discarded, so an escaped ')' does not end the skip.
		/// </summary>
		private void ConsumeRemnantsOfBadUrl() {
			while (true) {
				this.ConsumeNextCodePoint();
				switch (_currentChar) {
					case ')':
					case '\0':
						return;
					case '\\':
						if (CSSUtilities.IsValidEscape(_currentChar, PeekCodePoint(1)))
						{
							this.ConsumeEscapedCodePoint();
						}
						break;
				}
			}
		}

		/// <summary>
		/// Consumes a specific starting point of input as a string token.
		/// </summary>
		/// <param name="endingCodePoint">The char that will end the string.</param>
		/// <returns></returns>
		private Token ConsumeStringToken(char endingCodePoint) {
			_builder.Clear();
			// Called after the opening quote has been consumed, so StartIndex points just past it,
			// and the length includes the closing quote when there is one.
			var initialIndex = GetNextIndex();
			while (true) {
				this.ConsumeNextCodePoint();
				// End of input also closes the string normally, so an unterminated string still
				// yields a String token holding the text read so far.
				if (_currentChar == endingCodePoint || _currentChar == '\0') {
					Token goodStringToken = new Token(TokenType.String, initialIndex, GetNextIndex() - initialIndex, _builder.ToString());
					return goodStringToken;
				} else if (CSSUtilities.IsNewline(_currentChar)) {
					this.OnParseError();
					this.ReconsumeCurrentInputCodePoint();
					return new Token(TokenType.BadString, initialIndex, GetNextIndex() - initialIndex);
				} else if (_currentChar == '\\') {
					// A backslash just before end of input is dropped, and a backslash before a
					// newline drops both as a line continuation. A valid escape is decoded into
					// the text.
					var next = PeekCodePoint(1);
					if (next == '\0') {
						continue;
					} else if (CSSUtilities.IsNewline(next)) {
						this.ConsumeNextCodePoint();
					} else if (CSSUtilities.IsValidEscape(_currentChar, next)) {
						_builder.Append(this.ConsumeEscapedCodePoint());
					}
				} else {
					_builder.Append(_currentChar);
				}
			}
		}

        /// <summary>
		/// Consumes a unicode range token.
        /// <see href="http://dev.w3.org/csswg/css3-syntax/#urange">CSS Syntax Module Level 3 - 4.3.6. Unicode-range token</see>
        /// </summary>
		private Token ConsumeUnicodeRangeToken()
        {
            var initialIndex = this.GetNextIndex();
            // Called with the cursor just after "u+", so the token start is moved back two to
            // cover that prefix.
            int initialOriginal = initialIndex - 2;

            int count = 0;
            // At most six hex digits are read, and the first non-hex character is pushed back.
            for (; count < 6; count++)
            {
                this.ConsumeNextCodePoint();
                if (!CSSUtilities.IsHexDigit(_currentChar))
                {
                    this.ReconsumeCurrentInputCodePoint();
                    break;
                }
            }

            bool hasWildCard = false; 
            // wildcards must be an uninterrupted sequence of question marks following
            // the hex digits, e.g. "u+4??"
            if (count < 6)
            {
                // Question marks may only fill the positions the digits left, so digits and
                // wildcards together never exceed six.
                for (; count < 6; count++)
                {
                    this.ConsumeNextCodePoint();
                    if (_currentChar != '?')
                    {
                        this.ReconsumeCurrentInputCodePoint();
                        break;
                    }

                    hasWildCard = true;
                }
            }

            string rangeText = _styleSheetContent.Substring(initialIndex, GetNextIndex() - initialIndex);
            int lower;
            int upper;
            if (hasWildCard)
            {
                // With wildcards the range spans every value the '?' positions allow, so "4??"
                // gives lower 0x400 and upper 0x4FF.
                lower = Int32.Parse(rangeText.Replace('?', '0'), System.Globalization.NumberStyles.HexNumber, CultureInfo.InvariantCulture);
                upper = Int32.Parse(rangeText.Replace('?', 'F'), System.Globalization.NumberStyles.HexNumber, CultureInfo.InvariantCulture);
                return new Token(TokenType.UnicodeRange, initialOriginal, GetNextIndex() - initialOriginal, lower, upper);
            }

            lower = Int32.Parse(rangeText, System.Globalization.NumberStyles.HexNumber, CultureInfo.InvariantCulture);
            // Without wildcards, a '-' followed by a hex digit brings an explicit upper bound, so
            // "u+0025-00FF" gives 0x25 to 0xFF. With no upper part, both bounds are the single
            // value.
            if (PeekCodePoint(1) == '-' && CSSUtilities.IsHexDigit(PeekCodePoint(2)))
            {
                this.ConsumeNextCodePoint(); // -
                // take up to another 6 digits for the upper digit
                count = 0;
                initialIndex = GetNextIndex();
                for (; count < 6; count++)
                {
                    this.ConsumeNextCodePoint();
                    if (!CSSUtilities.IsHexDigit(_currentChar))
                    {
                        this.ReconsumeCurrentInputCodePoint();
                        break;
                    }
                }

                string text = _styleSheetContent.Substring(initialIndex, GetNextIndex() - initialIndex);
                upper = Int32.Parse(text, System.Globalization.NumberStyles.HexNumber, CultureInfo.InvariantCulture);
            }
            else
            {
                upper = lower;
            }

            return new Token(TokenType.UnicodeRange, initialOriginal, GetNextIndex() - initialOriginal, lower, upper);
        }

		/// <summary>
		/// Consume a point of input as a URL token.
		/// </summary>
        /// <returns></returns>
		private Token ConsumeUrlToken() {
			// Called after "url(" has been consumed. Leading whitespace is skipped, so StartIndex
			// is the first character inside the parentheses, not the "url" name.
			ConsumeAllWhitespace();
			var initialIndex = GetNextIndex();
            char next = PeekCodePoint(1); // examine the first token to see what it is
            // url( at the end of input yields an empty URL.
            if (next == EOFCodePoint) {
				return new Token(TokenType.URL, initialIndex, this.GetNextIndex() - initialIndex, string.Empty);
            }
            // A quoted argument is read by ConsumeStringToken, and the URL value is that string's
            // decoded text. Only whitespace may follow it before ')' or end of input, so
            // url("a.png" x) becomes BadURL.
            if (next == '"' || next == '\'') {
                this.ConsumeNextCodePoint();
				var stringToken = ConsumeStringToken(next);
				if (stringToken.Type == TokenType.BadString) {
					this.ConsumeRemnantsOfBadUrl();
					return new Token(TokenType.BadURL, initialIndex, this.GetNextIndex() - initialIndex);
				}
				this.ConsumeAllWhitespace();
				next = this.PeekCodePoint(1);
                    if (next == ')' || next == '\0')
                    {
                        this.ConsumeNextCodePoint(); // move passed the seen ) or EOF
						return new Token(TokenType.URL, initialIndex, this.GetNextIndex() - initialIndex, stringToken.Value);
                    }
					this.ConsumeRemnantsOfBadUrl();
					return new Token(TokenType.BadURL, initialIndex, this.GetNextIndex() - initialIndex);
            }
            // An unquoted argument is collected character by character, with escapes decoded.
            this._builder.Clear();
			while (true)
			{
				this.ConsumeNextCodePoint();
                // Whitespace is allowed only at the end, so "url(a b)" becomes BadURL while
                // "url(a.png )" keeps "a.png".
                if (CSSUtilities.IsWhitespace(_currentChar))
                {
					this.ConsumeAllWhitespace();
					next = this.PeekCodePoint(1);
                    if (next == ')' || next == '\0')
                    {
                        ConsumeNextCodePoint(); // move passed the seen ) or EOF
						return new Token(TokenType.URL, initialIndex, this.GetNextIndex() - initialIndex, _builder.ToString());
                    }
                    this.ConsumeRemnantsOfBadUrl();
					return new Token(TokenType.BadURL, initialIndex, GetNextIndex() - initialIndex);
                }
                // Non-printable characters, quotes, '(' and an invalid backslash are not allowed
                // in an unquoted URL. After any of them, the rest up to ')' is skipped and a
                // BadURL is returned.
                if (CSSUtilities.IsNonPrintableCodePoint(_currentChar))
                {
					this.OnParseError();
					ConsumeRemnantsOfBadUrl();
					return new Token(TokenType.BadURL, initialIndex, GetNextIndex() - initialIndex);
                }
				switch (_currentChar) {
					case ')':
					case '\0':
						return new Token(TokenType.URL, initialIndex, GetNextIndex() - initialIndex, _builder.ToString());
					case '\"':
					case '\'':
					case '(':
						this.OnParseError();
						ConsumeRemnantsOfBadUrl();
						return new Token(TokenType.BadURL, initialIndex, GetNextIndex() - initialIndex);
					case '\\':
						if (CSSUtilities.IsValidEscape(_currentChar, PeekCodePoint(1))) {
							_builder.Append(ConsumeEscapedCodePoint());
							continue;
						} else {
							this.OnParseError();
							ConsumeRemnantsOfBadUrl();
							return new Token(TokenType.BadURL, initialIndex, GetNextIndex() - initialIndex);
						}
					default:
						_builder.Append(_currentChar);
						break;
				}
			}
		}

		/// <summary>
		/// CSS tokens can only be processed once, this method will return the next index that will be processed.
		/// </summary>
		/// <returns></returns>
		private int GetNextIndex() {
			// While a character is pushed back, the reported position is one earlier, so peeks
			// start from that character and token starts include it. For example, after '5' at
			// index 3 is pushed back, _nextIndex is 4 and this returns 3.
			if (this._shouldReconsumeCurrentCodePoint) {
				return _nextIndex - 1;
			}
			return _nextIndex;
		}

		private static bool IsEOFCodePoint(char c) {
			return c == EOFCodePoint;
		}

		private void OnParseError() {

		}

		/// <summary>
		/// Offset 1 is the character the next consume would return, 2 the one after, and zero or
		/// less returns the current character. Only a copy of the index is advanced, so peeking
		/// never moves the cursor.
		/// </summary>
		private char PeekCodePoint(int offsetFromCurrent) {
			if (offsetFromCurrent <= 0) {
				return _currentChar;
			} else {
				var nextIndex = GetNextIndex();
				return PeekCodePointHelper(offsetFromCurrent, ref nextIndex);
			}
		}
		/// <summary>
		/// The CSS grammar is defined with an input stream of code points, however there are special cases that deal with
		/// low level peculiarities in text processing. As such, a preprocessing step has to be implemented to normalize
		/// the input, the result of which is the real input to the CSS parser.
		/// </summary>
		/// <param name="offsetFromCurrent"></param>
		/// <param name="nextIndex"></param>
		/// <returns></returns>
		private char PeekCodePointHelper(int offsetFromCurrent, ref int nextIndex) {
			// Reads one character at nextIndex, advances the index and normalizes the character;
			// larger offsets recurse, so a CRLF pair counts as one step. Past the end it returns
			// '\0' without advancing, so repeated reads keep giving the end marker and loops that
			// stop on '\0' always end.
			if (nextIndex == _styleSheetContent.Length) {
				return EOFCodePoint;
			}
			var current = _styleSheetContent[nextIndex++];

			if (current == '\r') {
				if (nextIndex < _styleSheetContent.Length && _styleSheetContent[nextIndex] == '\n') {
					nextIndex++;
				}
				current = '\n';
			} else if (current == '\x0c') {
				current = '\n';
			} else if (current == '\0') {
				current = '\uFFFD';
			}

			if (offsetFromCurrent == 1) {
				return current;
			} else {
				return PeekCodePointHelper(offsetFromCurrent - 1, ref nextIndex);
			}
		}
        
		/// <summary>
		/// Takes effect on the next ConsumeNextCodePoint, which returns the current character
		/// again. While the flag is set, GetNextIndex and PeekCodePoint also shift back by one.
		/// </summary>
		private void ReconsumeCurrentInputCodePoint() {
			_shouldReconsumeCurrentCodePoint = true;
		}

		#endregion Private Methods

		#region Private Fields
		private const char EOFCodePoint = '\0';

		private const int MaxHexDigitCount = 6;

		/// <summary>
		/// Scratch buffer shared by ConsumeName, ConsumeNumber, ConsumeStringToken and
		/// ConsumeUrlToken. Each clears it on entry, so its text must be turned into a string
		/// before another of them runs.
		/// </summary>
		private readonly StringBuilder _builder;
		private char _currentChar;
		private int _nextIndex;
		private bool _shouldReconsumeCurrentCodePoint;
		private readonly string _styleSheetContent;
		#endregion Private Fields
	}
}
