/*
 * Describes a funnel chart for drawing. FunnelChartVisualData holds chart-wide settings and a list
 * of FunnelSliceVisualData, one for each slice, with its corner points, polygon, labels and
 * appearance. ScaleByViewport on the chart passes its own Viewport to every slice. Each slice then
 * rewrites its points, label positions and label bounds as fractions of that viewport, and tells
 * its appearance to scale too. Serialize on the chart gathers each slice's Serialize output into
 * one object-literal text block.
 */
using System.Windows;
using System.Text;
using System.Collections.Generic;
using System.Collections;
using System;
using System.Runtime.CompilerServices;


namespace Infragistics.Reveal.Controls.Charts.VisualData
{
	[DontObfuscate]
	
	public class FunnelSliceVisualData
	{
		/// <summary>
		/// Appearance, the polygon points and both label rectangles start out set rather than
		/// unset. SlicePoints starts as an empty array, so ScaleByViewport and Serialize can
		/// enumerate it before any points are assigned.
		/// </summary>
		public FunnelSliceVisualData()
		{
			this.Appearance = new PrimitiveAppearanceData();
			this.SlicePoints = new PointData[0];

			this.InnerLabelAppearance = new LabelAppearanceData();

			this.OuterLabelBounds = RectData.FromRect(Rect.Empty);
			this.InnerLabelBounds = RectData.FromRect(Rect.Empty);
		}

		public bool IsSelected
		{
			get;
			set;
		}

		public int Index
		{
			get;
			set;
		}

		public double Top
		{
			get;
			set;
		}

		public double Bottom
		{
			get;
			set;
		}

		public PointData SliceCenterPoint
		{
			get;
			set;
		}

		public PointData UpperRight
		{
			get;
			set;
		}

		public PointData LowerRight
		{
			get;
			set;
		}

		public PointData UpperLeft
		{
			get;
			set;
		}

		public PointData LowerLeft
		{
			get;
			set;
		}


		public double Height
		{
			get;
			set;
		}

		public double UpperWidth
		{
			get;
			set;
		}

		public double LowerWidth
		{
			get;
			set;
		}

		public string InnerLabel
		{
			get;
			set;
		}

		public string OuterLabel
		{
			get;
			set;
		}

		public BrushAppearanceData SliceBorderBrush
		{
			get;
			set;
		}

		public double SliceBorderThickness
		{
			get;
			set;
		}

		public PrimitiveAppearanceData Appearance
		{
			get;
			set;
		}

		public LabelAppearanceData InnerLabelAppearance
		{
			get;
			set;
		}

		public LabelAppearanceData OuterLabelAppearance
		{
			get;
			set;
		}


		public PointData[] SlicePoints
		{
			get;
			set;
		}

		public PointData InnerLabelPosition
		{
			get;
			set;
		}

		public PointData OuterLabelPosition
		{
			get;
			set;
		}

		public RectData OuterLabelBounds
		{
			get;
			set;
		}

		public RectData InnerLabelBounds
		{
			get;
			set;
		}

		public bool IsVisibile
		{
			get;
			set;
		}

		/// <summary>
		/// Converts in place. Calling it a second time would divide values that are already
		/// fractions. Only the appearance, the two label bounds, the two label positions and
		/// SlicePoints are converted. The corner points, Top, Bottom and the widths stay in their
		/// own units.
		/// </summary>
		public void ScaleByViewport(RectData viewport)
		{
			if (this.Appearance != null)
			{
				this.Appearance.ScaleByViewport(viewport);
			}

			if (this.OuterLabelBounds != null)
			{
				// The rectangle is rebuilt from its scaled left and right edges. For example, with
				// a viewport at left 100 and width 200, bounds at left 110 with width 40 give left
				// 0.05, right 0.25 and width 0.2.
				double left = (this.OuterLabelBounds.Left - viewport.Left) / viewport.Width;
				double right = (this.OuterLabelBounds.Left + this.OuterLabelBounds.Width - viewport.Left) / viewport.Width;
				double top = (this.OuterLabelBounds.Top - viewport.Top) / viewport.Height;
				double bottom = (this.OuterLabelBounds.Top + this.OuterLabelBounds.Height - viewport.Top) / viewport.Height;

				this.OuterLabelBounds = new RectData(left, top, right - left, bottom - top);
			}

			if (this.OuterLabelPosition != null)
			{
				double x = (this.OuterLabelPosition.X - viewport.Left) / viewport.Width;
				double y = (this.OuterLabelPosition.Y - viewport.Top) / viewport.Height;

				this.OuterLabelPosition = new PointData(x, y);
			}

			if (this.InnerLabelBounds != null)
			{
				double left = (this.InnerLabelBounds.Left - viewport.Left) / viewport.Width;
				double right = (this.InnerLabelBounds.Left + this.InnerLabelBounds.Width - viewport.Left) / viewport.Width;
				double top = (this.InnerLabelBounds.Top - viewport.Top) / viewport.Height;
				double bottom = (this.InnerLabelBounds.Top + this.InnerLabelBounds.Height - viewport.Top) / viewport.Height;

				this.InnerLabelBounds = new RectData(left, top, right - left, bottom - top);
			}

			if (this.InnerLabelPosition != null)
			{
				double x = (this.InnerLabelPosition.X - viewport.Left) / viewport.Width;
				double y = (this.InnerLabelPosition.Y - viewport.Top) / viewport.Height;

				this.InnerLabelPosition = new PointData(x, y);
			}

			// A new array is built and then assigned, so the point array referenced before the
			// call is left as it was.
			PointData[] slicePoints = new PointData[this.SlicePoints.Length];

			int i = 0;
			foreach (PointData point in this.SlicePoints)
			{
				double x = (point.X - viewport.Left) / viewport.Width;
				double y = (point.Y - viewport.Top) / viewport.Height;

				slicePoints[i] = new PointData(x, y);

				i++;
			}

			this.SlicePoints = slicePoints;
		}

		/// <summary>
		/// Keys are written in a fixed order. Index always comes first and isSelected always comes
		/// last with no trailing comma, so every optional entry between them ends in ", ".
		/// </summary>
		public string Serialize()
		{
			StringBuilder b = new StringBuilder();

			b.AppendLine("{");
			b.AppendLine("index: " + this.Index + ", ");

			if (this.InnerLabel != null)
			{
				b.AppendLine("innerLabel: \"" + this.InnerLabel + "\", ");
			}

			if (this.OuterLabel != null)
			{
				b.AppendLine("outerLabel: \"" + this.OuterLabel + "\", ");
			}

			if (this.Appearance != null)
			{
				b.AppendLine("appearance: " + this.Appearance.Serialize() + ", ");
			}

			if (this.InnerLabelAppearance != null)
			{
				b.AppendLine("innerLabelAppearance: " + this.InnerLabelAppearance.Serialize() + ", ");
			}

			if (this.OuterLabelAppearance != null)
			{
				b.AppendLine("outerLabelAppearance: " + this.OuterLabelAppearance.Serialize() + ", ");
			}

			// Slice visual.
			if (this.SlicePoints != null)
			{
				b.AppendLine("slicePoints: [");

				// The "," is appended after the line break, so it starts the next point's line. It
				// is added only between points, never after the last one.
				for (int i = 0; i < this.SlicePoints.Length; i++)
				{
					b.AppendLine("{ x: " + this.SlicePoints[i].X + ", y: " + this.SlicePoints[i].Y + " }");

					if (i < this.SlicePoints.Length - 1)
					{
						b.Append(",");
					}
				}

				b.AppendLine("], ");
			}

			// Inner label default sizes.
			if (this.InnerLabelBounds != null)
			{
				b.AppendLine("innerLabelBounds: { " +
								"left: " + this.InnerLabelBounds.Left + ", " +
							   "top: " + this.InnerLabelBounds.Top + ", " +
							   "width: " + this.InnerLabelBounds.Width + ", " +
							   "height: " + this.InnerLabelBounds.Height + "}, ");
			}

			// Outer label default sizes.
			if (this.OuterLabelBounds != null)
			{
				b.AppendLine("outerLabelBounds: { " +
							  "left: " + this.OuterLabelBounds.Left + ", " +
							  "top: " + this.OuterLabelBounds.Top + ", " +
							  "width: " + this.OuterLabelBounds.Width + ", " +
							  "height: " + this.OuterLabelBounds.Height + "}, ");
			}


			// Inner label position.
			if (this.InnerLabelPosition != null)
			{
				b.AppendLine("innerLabelPosition: { " +
							   "x: " + this.InnerLabelPosition.X + ", " +
							   "y: " + this.InnerLabelPosition.Y + "}, ");
			}

			// Outer label position.
			if (this.OuterLabelPosition != null)
			{
				b.AppendLine("outerLabelPosition: { " +
							  "x: " + this.OuterLabelPosition.X + ", " +
							  "y: " + this.OuterLabelPosition.Y + "}, ");
			}


			// Written without a comma because it closes the object.
			b.AppendLine("isSelected: " + (this.IsSelected ? "true" : "false"));

			b.AppendLine("}");

			return b.ToString();
		}
	}

	[DontObfuscate]
	
	public class FunnelSliceVisualDataList : List<FunnelSliceVisualData>
	{

	}

	[DontObfuscate]
	
	public class FunnelChartVisualData
	{
		/// <summary>
		/// The ratio defaults to 1.0, and Slices starts as an empty list so ScaleByViewport can run
		/// before any slices are added.
		/// </summary>
		public FunnelChartVisualData()
		{
			this.DipScalingRatio = 1.0;
			this.Slices = new FunnelSliceVisualDataList();
		}

		public FunnelSliceVisualDataList Slices
		{
			get;
			set;
		}

		public string Name
		{
			get;
			set;
		}

		public RectData Viewport
		{
			get;
			set;
		}

		public bool IsInverted
		{
			get;
			set;
		}

		public ColorData BackgroundColor
		{
			get;
			set;
		}

		public ColorData ForegroundColor
		{
			get;
			set;
		}

		public double Opacity
		{
			get;
			set;
		}

		public ColorData BorderBrush
		{
			get;
			set;
		}

		/// <summary>
		/// Only code inside this assembly can assign it. No member shown here reads it.
		/// </summary>
		public IList SelectedItems
		{
			get;
			internal set;
		}

		public double DipScalingRatio
		{
			get;
			set;
		}

		/// <summary>
		/// Every slice is scaled against this chart's Viewport, so Viewport must be set first. The
		/// slices are converted in place, so this should run only once for each set of pixel
		/// values.
		/// </summary>
		public void ScaleByViewport()
		{
			foreach (FunnelSliceVisualData element in this.Slices)
			{
				element.ScaleByViewport(this.Viewport);
			}
		}

		/// <summary>
		/// The name is always written, as "" when null. The viewport is always written too, so
		/// Viewport must be set before this is called.
		/// </summary>
		public string Serialize()
		{
			StringBuilder b = new StringBuilder();

			b.AppendLine("{");

			if (this.Name != null)
			{
				b.AppendLine("name: \"" + this.Name + "\", ");
			}
			else
			{
				b.AppendLine("name: \"\", ");
			}


			// When there are no slices, the whole slices entry is left out rather than written as
			// an empty array.
			if (this.Slices != null && this.Slices.Count > 0)
			{
				b.AppendLine("slices: [");

				for (int i = 0; i < this.Slices.Count; i++)
				{
					string a = this.Slices[i].Serialize();

					b.Append(a);

					if (i < this.Slices.Count - 1)
					{
						b.AppendLine(", ");
					}
				}

				b.AppendLine("],");

			}

			// The viewport is written in its stored values. ScaleByViewport changes only the
			// slices and leaves it unchanged.
			b.AppendLine("viewport: {");

			b.Append("left: " + this.Viewport.Left + ", " +
					 "top: " + this.Viewport.Top + ", " +
					 "width: " + this.Viewport.Width + ", " +
					 "height: " + this.Viewport.Height);


			b.AppendLine("},");


			// dipScalingRatio is the last key, so it has no trailing comma.
			b.Append("dipScalingRatio: " + this.DipScalingRatio.ToString());

			b.AppendLine("}");

			return b.ToString();
		}
	}
}
