/*
 * Parses and formats a three-byte RGB value written as six hexadecimal digits. Parse splits the
 * text into three two-digit pairs, and ToXLSX turns the bytes back into uppercase hex.
 */
using System;
using System.Globalization;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class ST_HexBinary3
    {
		public byte R { get;private set; }
		public byte G { get;private set; }
		public byte B { get;private set; }

		/// <summary>
		/// Private, so instances come only from Parse. Each of its two-digit pairs is at most 0xFF
		/// and so fits in a byte.
		/// </summary>
		private ST_HexBinary3(int r, int g, int b)
		{
			R = (byte) r; G = (byte) g; B = (byte) b;
		}

		/// <summary>
		/// Returns null for null, for empty text, for any length other than six, or when a pair
		/// fails hex parsing. For "ff8000", the result is R=255, G=128 and B=0.
		/// </summary>
		public static ST_HexBinary3 Parse(string attributeValue)
		{
			if (String.IsNullOrEmpty(attributeValue))
				return null;

			if (attributeValue.Length != 6)
				return null;

			int r, g, b;
			if (Int32.TryParse(attributeValue.Substring(0, 2), NumberStyles.HexNumber, CultureInfo.InvariantCulture, out r) && Int32.TryParse(attributeValue.Substring(2, 2), NumberStyles.HexNumber, CultureInfo.InvariantCulture, out g) && Int32.TryParse(attributeValue.Substring(4, 2), NumberStyles.HexNumber, CultureInfo.InvariantCulture, out b))
			{
				return new ST_HexBinary3(r, g, b);
			}
			return null;
		}

		/// <summary>
		/// Each byte becomes two uppercase digits, so the example above is written as "FF8000".
		/// Leading zeros are kept, so a 0 byte gives "00".
		/// </summary>
		public string ToXLSX()
		{
			var sb = new System.Text.StringBuilder(6);
			sb.Append(this.R.ToString("X2"));
			sb.Append(this.G.ToString("X2"));
			sb.Append(this.B.ToString("X2"));

			return sb.ToString();
		}

		public override string ToString()
		{
			return ToXLSX();
		}
    }
}
