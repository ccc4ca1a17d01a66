/*
 * Holds a minimum and a maximum that only the constructor sets, with value equality so that two
 * ranges with the same bounds compare and hash alike.
 */
using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Charts
{
	[EditorBrowsable(EditorBrowsableState.Never)]
	public class AxisRange : IEquatable<AxisRange>
	{
		public AxisRange(double minimum, double maximum)
		{
			this.Minimum = minimum;
			this.Maximum = maximum;
		}

		public double Minimum { get; private set; }
		public double Maximum { get; private set; }

		[DartClientName("equalsAxisRange")]
		public bool Equals(AxisRange other)
		{
			// A null range is never equal, and both bounds are compared exactly with no tolerance.
			return other != null && this.Minimum == other.Minimum && this.Maximum == other.Maximum;
		}

		public override bool Equals(object other)
		{
			return this.Equals(other as AxisRange);
		}

		public override int GetHashCode()
		{
			unchecked
			{
				// Multiplying one hash before the XOR keeps (1, 2) and (2, 1) from always
				// colliding.
				return (this.Minimum.GetHashCode() * 397) ^ this.Maximum.GetHashCode();
			}
		}
	}
}
