/*
 * A named list type holding the pie slices that PieChartVisualData scales and serializes in index
 * order.
 */
using System.Collections.Generic;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Charts.VisualData
{
    [DontObfuscate]
	public class PieSliceVisualDataList : List<PieSliceVisualData>
	{
		
	}
}
