namespace Infragistics
{
using System;
using System.Globalization;
using System.Text;

/// <summary>
/// A timed state capture whose JSON payload is embedded as a string value on serialization.
/// </summary>
internal class Snapshot
{
		public long Ticks { get; set; }
		public TimeSpan Span { get; set; }
		public string Json { get; set; }
		public int Type { get; set; }

		public string Serialize()
		{
			// Backslashes, quotes and control characters are escaped; backslashes go first so the escapes added
			// for quotes are not doubled.
			var escaped = EscapeControl(Json.Replace("\\", "\\\\").Replace("\"", "\\\""));
			var sb = new StringBuilder();
			sb.Append("{ \"type\": " + Type + ", \"span\": " + Span.TotalSeconds.ToString(CultureInfo.InvariantCulture) +", \"json\": \"" + escaped + "\" }");
			return sb.ToString();
		}

		private static string EscapeControl(string s)
		{
			var sb = new StringBuilder(s.Length);
			foreach (var c in s)
			{
				if (c < ' ')
					sb.Append("\\u").Append(((int)c).ToString("x4", CultureInfo.InvariantCulture));
				else
					sb.Append(c);
			}
			return sb.ToString();
		}
	}
}
