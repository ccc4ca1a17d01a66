/*
 * Reads and writes chart attribute values that hold either the keyword auto or a number, with a
 * null Value standing for automatic. ParseHelper turns the text into a nullable double, and each
 * subclass's Parse stores that result in Value. ToXLSX writes it back out.
 */
using System;

using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using System.Globalization;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
    internal class DoubleOrAutoBase
    {
        public const string AUTO = "auto";

        public DoubleOrAutoBase()
        {
        }

        public bool Auto
        {
            get
            {
                return (this.Value.HasValue == false);
            }
        }

        public Nullable<double> Value
        {
            get;
            set;
        }

        /// <summary>
        /// The match on auto ignores case, and text that is neither auto nor a number also yields
        /// null. Because of AllowThousands, "1,000.5" parses to 1000.5.
        /// </summary>
        internal static void ParseHelper(string attributeValue, out Nullable<double> value)
        {
            value = null;

            double dbl;

            if (String.Equals(attributeValue, AUTO, StringComparison.InvariantCultureIgnoreCase) == false)
            {
                if (Double.TryParse(attributeValue, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out dbl) == true)
                {
                    value = dbl;
                }
            }
        }

        /// <summary>
        /// Writes with the invariant culture and no grouping, so a value read from "1,000.5" comes
        /// back as "1000.5".
        /// </summary>
        internal string ToXLSX()
        {
            if (this.Value.HasValue == false)
                return AUTO;
            else
                return this.Value.Value.ToString(CultureInfo.InvariantCulture);
        }
    }

    internal class ST_DoubleOrAutomatic : DoubleOrAutoBase
    {
        internal static ST_DoubleOrAutomatic Parse(string attributeValue)
        {
            Nullable<double> value = null;

            DoubleOrAutoBase.ParseHelper(attributeValue, out value);

            return new ST_DoubleOrAutomatic()
            {
                Value = value
            };
        }
    }

}
