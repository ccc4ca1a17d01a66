/*
 * Holds the slices and optional leader line of one arc, rescales the slices into a viewport, and
 * writes the arc as object-literal text with unquoted keys. ScaleByViewport hands the viewport to
 * each slice in turn. Serialize writes the leader line and then the slices, each only when it is
 * set.
 */
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Charts.VisualData
{
	public class ArcVisualData
	{
		public SliceVisualDataList Slices
		{
			get;
			set;
		}

		public PrimitiveVisualData LeaderLine
		{
			get;
			set;
		}

		public void ScaleByViewport(RectData viewport)
		{
			foreach (SliceVisualData element in this.Slices)
			{
				element.ScaleByViewport(viewport);
			}
		}

		public string Serialize()
		{
			StringBuilder b = new StringBuilder();

			// The flag ensures that the ", " separator goes only between two written entries. With
			// both entries present the output is "leaderLine: …, slices: […]", and with one
			// present there is no leading comma.
			bool isFirst = true;

			b.AppendLine("{");

			if (this.LeaderLine != null)
			{
				if (isFirst)
				{
					isFirst = false;
				}
				else
				{
					b.Append(", ");
				}

				b.Append("leaderLine: ");
				b.AppendLine(this.LeaderLine.Serialize());
			}

			if (this.Slices != null)
			{
				if (isFirst)
				{
					isFirst = false;
				}
				else
				{
					b.Append(", ");
				}

				b.AppendLine("slices: [");

				// Slice texts are joined with ", " before every slice but the first, so three
				// slices give "a, b, c" with no trailing comma.
				for (int i = 0; i < this.Slices.Count; i++)
				{
					if (i != 0)
					{
						b.Append(", ");
					}

					b.Append(this.Slices[i].Serialize());
				}

				b.Append("]");
			}


			b.AppendLine("}");

			return b.ToString();
		}
	}

	[DontObfuscate]
	
	public class ArcVisualDataList : List<ArcVisualData>
	{
	}
}
