/*
 * A named list type holding the legend items that LegendVisualData serializes in order.
 */
using System.Collections.Generic;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Charts.VisualData
{
    [DontObfuscate]
	public class LegendVisualDataList : List<LegendItemVisualData>
	{

	}
}
