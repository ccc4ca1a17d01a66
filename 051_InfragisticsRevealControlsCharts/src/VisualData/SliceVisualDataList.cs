/*
 * Names a list of SliceVisualData, used as the slice collection of ArcVisualData.
 */
using System.Collections.Generic;
using System.Windows;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Charts.VisualData
{
	[DontObfuscate]
	
	public class SliceVisualDataList : List<SliceVisualData>
	{
	}
}
