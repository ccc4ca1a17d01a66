/*
 * Holds a twips measure that is either a plain unsigned integer or a positive universal measure;
 * each constructor fills exactly one of the two nullable fields. ToString, GetTwips and Parse all
 * check the integer form first. A default instance has neither field set, so it formats as an
 * empty string and measures 0 twips.
 */
using Infragistics.Reveal.Documents.Core;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{
    internal struct ST_TwipsMeasure
    {
        private readonly ST_UnsignedDecimalNumber? _value1;
        private readonly ST_PositiveUniversalMeasure? _value2;

        /// <summary>
        /// Midpoints round away from zero before the conversion, so 2.5 becomes 3 and 3.4 becomes
        /// 3.
        /// </summary>
        public ST_TwipsMeasure(double value)
            : this((ST_UnsignedDecimalNumber)Utilities.MidpointRoundingAwayFromZero(value))
        {
        }

        public ST_TwipsMeasure(ST_UnsignedDecimalNumber value)
        {
            _value1 = value;
            _value2 = null;
        }

        public ST_TwipsMeasure(ST_PositiveUniversalMeasure value)
        {
            _value1 = null;
            _value2 = value;
        }

        public override string ToString()
        {
            if (_value1 != null)
                return _value1.Value.ToString();

            if (_value2 != null)
                return _value2.Value.ToString();

            return string.Empty;
        }

        public double GetTwips()
        {
            // The integer form is already a count of twips, so a stored 1440 returns 1440.
            if (_value1 != null)
                return (int)(ulong)_value1.Value;

            if (_value2 != null)
                return _value2.Value.GetTwips();

            return 0;
        }

        public static ST_TwipsMeasure Parse(string value)
        {
            // Whole-number text is tried first, so "720" becomes the integer form; only text that
            // fails that goes to the universal-measure parser, and text that neither parser
            // accepts throws a format exception.
            ST_UnsignedDecimalNumber? decimalNumber = ST_UnsignedDecimalNumber.TryParse(value);
            if (decimalNumber != null)
                return new ST_TwipsMeasure(decimalNumber.Value);

            ST_PositiveUniversalMeasure? measure = ST_PositiveUniversalMeasure.TryParse(value);
            if (measure != null)
                return new ST_TwipsMeasure(measure.Value);

            throw Utilities.CreateFormatException<ST_TwipsMeasure>(value);
        }
    }
}
