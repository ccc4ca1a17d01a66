/*
 * Holds one doughnut chart label's value, size and position. It converts them from pixels to
 * viewport fractions and writes them as object-literal text.
 */
using System.Runtime.CompilerServices;
using System.Globalization;

namespace Infragistics.Reveal.Controls.Charts.VisualData
{
	[DontObfuscate]
	
	public class DoughnutChartLabelVisualData
	{
		public object LabelValue
		{
			get;
			set;
		}

		public SizeData LabelSize
		{
			get;
			set;
		}

		public PointData LabelPosition
		{
			get;
			set;
		}

		public void ScaleByViewport(RectData viewport)
		{
			// Position becomes a fraction of the viewport. For example, with a viewport at left
			// 100, top 50, width 200 and height 100, the point (150, 100) becomes (0.25, 0.5).
			this.LabelPosition = new PointData((this.LabelPosition.X - viewport.Left) / viewport.Width,
											   (this.LabelPosition.Y - viewport.Top) / viewport.Height);

			// Size is only divided, with no offset. A 40×20 label in that same viewport becomes
			// 0.2×0.2.
			this.LabelSize = new SizeData(this.LabelSize.Width / viewport.Width,
										  this.LabelSize.Height / viewport.Height);
		}

		public string Serialize()
		{
			// The value goes inside single quotes, and a null value gives ''.
			string result = "{ labelValue: '";

			result += this.LabelValue == null ? string.Empty : this.LabelValue;

			// Invariant culture keeps the decimal separator a period, whatever the machine's
			// locale.
			result += "', labelSize: { width: " + this.LabelSize.Width.ToString(CultureInfo.InvariantCulture) + ", height: " + this.LabelSize.Height.ToString(CultureInfo.InvariantCulture) + "}" +
					  ", labelPosition: { x: " + this.LabelPosition.X.ToString(CultureInfo.InvariantCulture) + ", y: " + this.LabelPosition.Y.ToString(CultureInfo.InvariantCulture) + "}}";

			return result;
		}
	}
}
