using System;
using System.Linq;

namespace Infragistics.Reveal.Documents.Core.CSS.Parsing
{
	/// <summary>
	/// A preprocessed unit of CSS input returned by <see cref="Tokenizer.ConsumeToken"/>.
	/// </summary>
	/// <remarks>
	/// <para class="body">
	/// <see cref="Type"/> is the <see cref="TokenType"/> of this <see cref="Token"/>. It specifies this <see cref="Token"/> as one of
	/// the possible CSS tokens to help provide semantic details to reading code without it having to look at the originally
	/// passed CSS text. For example <see cref="TokenType.Ident"/> or <see cref="TokenType.Delim"/>. 
	/// </para>
	/// <para class="body">
	/// <see cref="Value"/> is the computed value of this <see cref="Token"/>, if applicable
	/// this value will be a <see href="http://msdn.microsoft.com/en-us/library/250b7h3b.aspx">boxed struct</see> such as an <see cref="Int32"/>
	/// or a <see cref="String"/>.
	/// </para>
	/// </remarks>
	internal struct Token {
		#region Construction
		/// <summary>
		/// Constructs a new instance of <see cref="Token"/> with each supplied parameter.
		/// </summary>
		/// <param name="type">The <see cref="TokenType"/> of this <c>Token</c></param>
		/// <param name="startIndex">The index in the CSS string where this <c>Token</c> was parsed from.</param>
		/// <param name="length">The amount of characters in the CSS string that were needed to create this <c>Token</c>.</param>
		/// <param name="value">The computed value of this token. This value will be <see href="http://msdn.microsoft.com/en-us/library/250b7h3b.aspx">boxed struct</see>
		/// such as an <see cref="Int32"/> or a <see cref="String"/>.</param>
		public Token(TokenType type, int startIndex, int length, object value = null, string valueUnit = null) {
			// Only unicode-range tokens set an upper bound, so every other token keeps
			// EndUnicodeRange at zero and carries its payload in Value.
			Type = type;
			Value = value;
			ValueUnit = valueUnit;
			EndUnicodeRange = 0;
			StartIndex = startIndex;
			Length = length;
		}

		/// <summary>
		/// Constructs a new instance of <see cref="Token"/> with each supplied parameter.
		/// </summary>
		/// <param name="type">The <see cref="TokenType"/> of this <c>Token</c></param>
		/// <param name="startIndex">The index in the CSS string where this <c>Token</c> was parsed from.</param>
		/// <param name="length">The amount of characters in the CSS string that were needed to create this <c>Token</c>.</param>
		/// <param name="unicodeRangeLowerBound">The start of the unicode range value.</param>
		/// <param name="unicodeRangeUpperBound">The end of the unicode range value.</param>
		public Token(TokenType type, int startIndex, int length, int unicodeRangeLowerBound, int unicodeRangeUpperBound) {
			Type = type;
			// The lower bound is boxed into Value as an Int32, so readers of a UnicodeRange token
			// must unbox Value and pair it with EndUnicodeRange.
			Value = unicodeRangeLowerBound;
			ValueUnit = null;
			EndUnicodeRange = unicodeRangeUpperBound;
			StartIndex = startIndex;
			Length = length;
		}
		#endregion Construction


		#region Public Methods
		/// <summary>
		/// The text passed in must be the same string the token was read from. Calling this on
		/// EOFToken, whose StartIndex and Length are -1, throws.
		/// </summary>
		public string GetText(string text)
		{
			// Length covers the raw source characters, including quotes, escapes and a CRLF folded
			// into one newline. It can differ from Value's length.
			return text.Substring(StartIndex, Length);
		}
		#endregion Public Methods


		#region Public Properties
		#region Public Fields
		/// <summary>
		/// The type of this <see cref="Token"/>.
		/// </summary>
		public readonly TokenType Type;

		/// <summary>
		/// The computed value of this <see cref="Token"/>.
		/// </summary>
		public readonly object Value;

		/// <summary>
		/// The computed value of the unit type component of this <see cref="Token"/>.
		/// </summary>
        public readonly string ValueUnit;

        /// <summary>
		/// The end of the unicode range value for a <see cref="UnicodeRange"/>.
		/// </summary>
		public readonly int EndUnicodeRange;

		/// <summary>
		/// The index at which this <see cref="Token"/> was parsed from within the source text.
		/// </summary>
		public readonly int StartIndex;

		/// <summary>
		/// The length of this <see cref="Token"/> within the source text.
		/// </summary>
		public readonly int Length;

		#endregion Public Fields
		#region Public Static Fields

		/// <summary>
		/// The <c>Token</c> which represents the end of the text.
		/// </summary>
		/// <remarks>
		/// <para class="body">
		/// When the <see cref="Tokenizer"/> reaches the end of the source text, it will then return a <c>Token</c> of type
		/// <see cref="TokenType.EOF"/>. Because the CSS text may have a character represented by a backslash preserved at the 
		/// end, a <c>Token</c> value is needed to disambiguate from another token that was returned instead of the actual 
		/// end of the text.
		/// </para>
		/// </remarks>
		public static Token EOFToken = new Token(TokenType.EOF, -1, -1);
		#endregion Public Fields
		#endregion Public Properties
	}
}
