using System;
using System.Globalization;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel
{
    /// <summary>
    /// Unmanaged object corresponding to ST_Guid
    /// </summary>
    struct ST_Guid
    {
        #region Members

        readonly Guid _value;
        #endregion // Members

        #region Constructor
        public ST_Guid(Guid value)
        {
            this._value = value;
        }
        #endregion // Constructor

        #region Methods

        #region Parse
        /// <summary>
        /// Parses the specified text returning the corresponding simple type value.
        /// </summary>
        /// <param name="value">A string value to be parsed.</param>
        /// <returns>An instance of <see cref="ST_Guid"/>.</returns>
        public static ST_Guid Parse(string value)
        {
            // new Guid throws on null or badly formatted text, and this method does not catch it.
            // The implicit operator wraps the result.
            return new Guid(value);
        }
        #endregion // Parse

        #region ToString
        /// <summary>
        /// Returns the string corresponding to the value of the simple type.
        /// </summary>
        /// <returns>A string.</returns>
        public override string ToString()
        {
            // Format "B" wraps the hex digits in braces, and the invariant upper-casing gives a
            // result such as {3F2504E0-4F89-11D3-9A0C-0305E82C3301} in any culture.
            return this._value.ToString("B").ToUpper(CultureInfo.InvariantCulture);
        }
        #endregion // ToString
        #endregion // Methods

        #region Operators
        public static implicit operator ST_Guid(Guid value)
        {
            return new ST_Guid(value);
        }

        public static implicit operator Guid(ST_Guid value)
        {
            return value._value;
        }

        #endregion // Operators
    }
}
