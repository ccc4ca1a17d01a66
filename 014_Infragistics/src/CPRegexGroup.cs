/*
 * CPRegexGroup stores a captured value and its index; CPRegexMatch adds its groups list, all set
 * only at construction.
 */
using System;

namespace Infragistics
{
	public class CPRegexGroup
	{
		public CPRegexGroup(int index, String value)
		{
			Index = index;
			Value = value;
		}

		public int Index { get; private set; }

		public String Value { get; private set; }
	}

	public class CPRegexMatch : CPRegexGroup
	{
		public CPRegexMatch(int index, String value, CPList groups) : base((index), (value))
		{
			Groups = groups;
		}

		public CPList Groups { get; private set; }
	}

}
