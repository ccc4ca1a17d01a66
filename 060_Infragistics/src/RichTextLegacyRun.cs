/*
 * Holds a piece of text at an offset, with bold, italic, strike-through and underline flags and an
 * optional span. The span type is compared with detector keys to tell mention spans from URL,
 * email and phone spans.
 */
namespace Infragistics
{
    /// <summary>
    /// Used internally
    /// </summary>
    internal class RichTextLegacyRun
    {
        internal int Offset;
        internal string Text;

        internal bool Bold;
        internal bool Italic;
        internal bool StrikeThrough;
        internal bool Underline;
        /// <summary>
        /// Null or empty for plain text, which is exactly what IsSpan tests.
        /// </summary>
        internal string SpanType;
        internal string SpanData;

        internal RichTextLegacyRun(string text, int offset)
        {
            Text = text;
            Offset = offset;
        }

        internal bool IsSpan
        {
            get
            {
                return !CPStringUtility.IsNullOrEmpty(SpanType);
            }
        }

        public bool IsMentionSpan
        {
            get
            {
                return CPStringUtility.AreStringsEqual(SpanType, Infragistics.CPTextMetaDataDetector.TypeName);
            }
        }

        public bool IsUrlSpan
        {
            get
            {
                return CPStringUtility.AreStringsEqual(SpanType, CPTextURLDetector.TypeName)
                    || CPStringUtility.AreStringsEqual(SpanType, CPTextEmailDetector.TypeName)
                    || CPStringUtility.AreStringsEqual(SpanType, CPTextPhoneNumberDetector.TypeName);
            }
        }

        internal bool IsSameSpan(RichTextLegacyRun other)
        {
            // A null run never matches; both the span type and the span data must be equal.
            return other != null && CPStringUtility.AreStringsEqual(other.SpanType, SpanType) && CPStringUtility.AreStringsEqual(other.SpanData, SpanData);
        }

        internal bool IsSameSpanData(string type, string data)
        {
            return CPStringUtility.AreStringsEqual(type, SpanType) && CPStringUtility.AreStringsEqual(data, SpanData);
        }

        internal int Length
        {
            get
            {
                return Text.Length;
            }
        }

        /// <summary>
        /// Keeps the first offset characters and returns the rest, with its Offset moved on and the
        /// four formatting flags copied. Span type and data stay only on this run. "Hello" at
        /// offset 10 split at 2 leaves "He" and returns "llo" at 12.
        /// </summary>
        internal RichTextLegacyRun Split(int offset)
        {
            string thisText = NativeStringUtility.Substring(Text, 0, offset);
            string nextText = NativeStringUtility.Substring(Text, offset, Text.Length - offset);
            Text = thisText;
            return new RichTextLegacyRun(nextText, Offset + offset)
            {
                Bold = Bold,
                Italic = Italic,
                StrikeThrough = StrikeThrough,
                Underline = Underline
            };
        }
    }
}
