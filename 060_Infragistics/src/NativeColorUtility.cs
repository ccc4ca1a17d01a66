/*
 * Converts colors between WPF Color values, the packed int format built by ColorUtility, and hex
 * strings.
 */
using System;
using System.Globalization;
using System.Windows.Media;

namespace Infragistics
{
	public class NativeColorUtility
	{
		public static int ConvertNativeColorToInt( Color color )
		{
			return ColorUtility.CreateColor( (int)color.A, (int)color.R, (int)color.G, (int)color.B );
		}

		public static Color ConvertIntToNativeColor( int color )
		{
			return Color.FromArgb( (byte)ColorUtility.getAlpha( color ), (byte)ColorUtility.getRed( color ), (byte)ColorUtility.getGreen( color ), (byte)ColorUtility.getBlue( color ) );
		}

		public static bool ColorsAreEqual( int color, int compareTo )
		{
			return color == compareTo;
		}

		public static string ConvertColorIntToRGBHexString( int color )
		{
			// Alpha is dropped, so the output is always an uppercase "#RRGGBB" string.
			return string.Format( CultureInfo.InvariantCulture, "#{0:X2}{1:X2}{2:X2}", ColorUtility.getRed( color ), ColorUtility.getGreen( color ), ColorUtility.getBlue( color ) );
		}

		public static int ConvertHexStringToColorInt( string hexColor )
		{
			// Every '#' is removed, not only a leading one.
			if( NativeStringUtility.Contains( hexColor, '#' ) )
			{
				hexColor = NativeStringUtility.Replace( hexColor, "#", "" );
			}

			int red   = 0;
			int green = 0;
			int blue  = 0;
			int alpha = -1;

			// Only lengths 6, 3 and 4 are parsed. Any other length leaves red, green and blue at 0
			// with alpha unset.
			if( hexColor.Length == 6 )
			{
				// Non-hex characters make int.Parse throw a FormatException.
				red   = int.Parse( hexColor.Substring( 0, 2 ), NumberStyles.AllowHexSpecifier );
				green = int.Parse( hexColor.Substring( 2, 2 ), NumberStyles.AllowHexSpecifier );
				blue  = int.Parse( hexColor.Substring( 4, 2 ), NumberStyles.AllowHexSpecifier );
			}
			else if( hexColor.Length == 3 )
			{
				// Each shorthand digit is doubled, so "F80" becomes red 0xFF, green 0x88 and blue
				// 0x00.
				red   = ParseDoubledHexDigit( hexColor[0] );
				green = ParseDoubledHexDigit( hexColor[1] );
				blue  = ParseDoubledHexDigit( hexColor[2] );
			}
			else if( hexColor.Length == 4 )
			{
				// The four-digit form puts alpha first, so "8F00" gives alpha 0x88, red 0xFF,
				// green 0x00 and blue 0x00.
				alpha = ParseDoubledHexDigit( hexColor[0] );
				red   = ParseDoubledHexDigit( hexColor[1] );
				green = ParseDoubledHexDigit( hexColor[2] );
				blue  = ParseDoubledHexDigit( hexColor[3] );
			}

			// An alpha of -1 means no alpha was parsed, so the three-argument CreateColor is used
			// instead.
			if( alpha == -1 )
			{
				return ColorUtility.CreateColor( red, green, blue );
			}
			return ColorUtility.CreateColor( alpha, red, green, blue );
		}

		private static int ParseDoubledHexDigit( char digit )
		{
			return int.Parse( string.Concat( digit.ToString(), digit.ToString() ), NumberStyles.AllowHexSpecifier );
		}
	}
}
