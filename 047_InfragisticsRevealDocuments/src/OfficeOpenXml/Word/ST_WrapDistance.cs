using System.Globalization;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Word
{
    /// <summary>
    /// Three-dimensional wrapping distance from surrounding text.
    /// </summary>
    internal struct ST_WrapDistance
    {
        #region Static Methods

        /// <summary>
        /// Parses the specified value.
        /// </summary>
        public static ST_WrapDistance Parse(string value)
        {
            // Uses invariant culture with NumberStyles.Integer. It throws on null, on malformed
            // text, and on values below 0 or above uint.MaxValue.
            return (ST_WrapDistance)uint.Parse(value, NumberStyles.Integer, CultureInfo.InvariantCulture);
        }

        /// <summary>
        /// Tries to parse the specified value.
        /// </summary>
        public static ST_WrapDistance? TryParse(string value)
        {
            uint tmp;
            // The same rules as Parse apply, but failure returns null instead of throwing.
            if (uint.TryParse(value, NumberStyles.Integer, CultureInfo.InvariantCulture, out tmp))
                return (ST_WrapDistance)tmp;
            return null;
        }
        #endregion

        #region Fields

        readonly private uint _value;
        #endregion

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="ST_WrapDistance"/>.
        /// </summary>
        public ST_WrapDistance(uint value)
        {
            _value = value;
        }
        #endregion

        #region ToString

        /// <summary>
        /// Returns the value as a string.
        /// </summary>
        public override string ToString()
        {
            // Invariant culture keeps the output free of culture-specific formatting, so Parse
            // reads it back unchanged.
            return _value.ToString(CultureInfo.InvariantCulture);
        }
        #endregion

        #region Conversions

        /// <summary>
        /// Implicit conversion to uint
        /// </summary>
        public static implicit operator uint(ST_WrapDistance value)
        {
            return value._value;
        }

        /// <summary>
        /// Implicit conversion from uint.
        /// </summary>
        public static implicit operator ST_WrapDistance(uint value)
        {
            // The conversions in both directions let the struct stand in for a plain uint
            // anywhere.
            return new ST_WrapDistance(value);
        }
        #endregion
    }
}
