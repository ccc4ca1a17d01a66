/*
 * Holds a paste's type string, an Array of data, text, and a Handled flag.
 */
using System;
namespace Infragistics
{
	public class CPPasteEvent
	{
		public static string ImageEventType = "IMAGE";
		public static string TextEventType = "TEXT";

		public string EventType
		{
			get;
			set;
		}

		public Array Data
		{
			get;
			set;
		}

		public string Text
		{
			get;
			set;
		}

		public bool Handled
		{
			get;
			set;
		}
	}
}
