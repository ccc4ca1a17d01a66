namespace Infragistics.Reveal.Controls.Maps
{
	/// <summary>
	/// Specifies xBase data types.
	/// </summary>
	public enum XBaseDataType
    {
        /// <summary>
        /// Represents a fixed-size string.
        /// </summary>
        Character, 

        /// <summary>
        /// Represents a fixed-size numerical string.
        /// </summary>
        Number,
 
        /// <summary>
        /// Represents a boolean value (true/false).
        /// </summary>
        Logical,

        /// <summary>
        /// Represents a fixed-size date in the format of YYYYMMDD
        /// </summary>
        Date,

        /// <summary>
        /// Overflow data associated with a character-based field.
        /// </summary>
        Memo,

        /// <summary>
        /// Similar to a 4-byte Number field but represents only 20-digits.
        /// </summary>
        FloatingPoint,

        /// <summary>
        /// Similar to a memo field but contains binary data rather than text data.
        /// </summary>
        Binary,

        /// <summary>
        /// A reference to OLE object data or text data associated with the .shp file.  Not used in .dbf files.
        /// </summary>
        General,

        /// <summary>
        /// A reference to image data associated with the .shp file.  Not used in .dbf files.
        /// </summary>
        Picture,

        /// <summary>
        /// A numeric value with separators, prefixes, and suffixes (ie. $100.00).  Used in xBase+ dbf.
        /// </summary>
        Currency,

        /// <summary>
        /// A date field that also includes time in hh:mm:ss.  Used in xBase+ dbf.
        /// </summary>
        DateTime,

        /// <summary>
        /// An Integer (32-bit signed integer).  Used in xBase+ dbf.
        /// </summary>
        Integer,

        /// <summary>
        /// A VariString (a variable Character string).  Used in xBase+ dbf.
        /// </summary>
        VariField,

        /// <summary>
        /// A VariNumber (a variable Number string).  Used in xBase+ dbf.
        /// </summary>
        Variant,

        /// <summary>
        /// A timestamp field with dates equivalent to the DateTime column but values expressed in milliseconds.  Used in xBase+ dbf.
        /// </summary>
        Timestamp,

        /// <summary>
        /// A double precision floating-point field similar to FloatingPoint but supports up to 33-digits.  Used in xBase+ dbf.
        /// </summary>
        Double,

        /// <summary>
        /// An auto-generated autoincrement value (AutoInc), used for auto-generating and incrementing record ID.  Used in xBase+ dbf.
        /// </summary>
        AutoIncrement,
    };
}
