namespace Infragistics.Reveal.Documents.Core.Html
{
	/// <summary>
	/// Represents the quoted string character used when serializing a value of an HTML attribute.
	/// </summary>
	internal enum AttributeValueQuote : byte
	{
		/// <summary>
		/// Represents a quoted string using the ' character.
		/// </summary>
		SingleQuote,

		/// <summary>
		/// Represents a quoted string using the " character.
		/// </summary>
		DoubleQuote
	}
}
