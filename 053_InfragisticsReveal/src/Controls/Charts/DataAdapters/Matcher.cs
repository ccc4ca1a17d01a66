/*
 * Converts an include or exclude entry into a compiled regular expression; IsPattern reports
 * whether an entry resolves to one at all, and Match tests a dotted property path against it.
 */
using System;
using System.Linq;
using System.Text.RegularExpressions;

namespace Infragistics.Reveal.Controls.Charts.DataAdapters
{
	internal class Matcher
	{
		protected Regex _exp;

		public Matcher( string pattern )
		{
			string exp = Matcher.ResolvePattern( pattern );
			this._exp = new Regex( exp );
		}

		public bool Match( string target )
		{
			return this._exp.IsMatch( target );
		}

		public static bool IsPattern( string pattern )
		{
			return ResolvePattern( pattern ) != null;
		}

		public static string ResolvePattern( string pattern )
		{
			if ( pattern == null ) return null;

			if ( pattern.StartsWith( "/" ) && pattern.EndsWith( "/" ) )
				return pattern.Substring( 1, pattern.Length - 2 );

			if ( pattern.StartsWith( "Regex(" ) && pattern.EndsWith( ")" ) )
				return pattern.Substring( 6, pattern.Length - 7 );

			if ( pattern.StartsWith( "RegExp(" ) && pattern.EndsWith( ")" ) )
				return pattern.Substring( 7, pattern.Length - 8 );

			if ( pattern.Contains( "*" ) || pattern.Contains( "#" ) || pattern.Contains("?") )
			{
				// Dots are escaped before the wildcards are replaced, since the replacements add
				// dots of their own; for example "Item.*" becomes "^Item\..*$".
				pattern = pattern.Replace( ".", "\\." );
				pattern = pattern.Replace( "*", ".*" );
				pattern = pattern.Replace( "#", "\\d+" );
				pattern = pattern.Replace( "?", ".+" );
				pattern = pattern.Replace( "[", "\\[" );
				pattern = pattern.Replace( "]", "\\]" );
				return "^" + pattern + "$";
			}

			// Entries with no pattern syntax resolve to null, so callers treat them as exact
			// names.
			return null;
		}
	}
}
