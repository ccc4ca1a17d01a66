/*
 * A named list type holding the ring series that DoughnutChartVisualData scales and serializes in
 * order.
 */
using System.Runtime.CompilerServices;
using System.Collections.Generic;

namespace Infragistics.Reveal.Controls.Charts.VisualData
{
    [DontObfuscate]
	public class RingSeriesVisualDataList : List<RingSeriesVisualData>
	{
	}
}
