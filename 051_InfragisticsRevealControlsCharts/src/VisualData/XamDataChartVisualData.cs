/*
 * Holds a snapshot of a chart's rendered layout (axes, series, titles and their shapes) and turns
 * it into JavaScript object-literal text with unquoted keys. ChartVisualData is the root of the
 * tree. Its ScaleByViewport walks down to axes, series (including nested layers), the title and
 * the subtitle, and each rewrites its absolute coordinates as fractions of the viewport that owns
 * it. Serialize walks the same tree, and each level concatenates its children's Serialize output.
 * GetSerializedSeriesPoints separately gathers point lists from the tagged shapes of one named
 * series, while two static helpers compute a rotated text block's canvas bounds and write a WPF
 * Rect in the same text form.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows;
using System.Windows.Media;
using System.Runtime.CompilerServices;
using System.Windows.Controls;
using System.Windows.Shapes;

namespace Infragistics.Reveal.Controls.Charts.VisualData
{
	/// <summary>
	/// Root of the visual-data tree. The constructor creates empty axis and series lists and sets
	/// DipScalingRatio to 1; Title and Subtitle stay null until assigned, and the three area
	/// rectangles must be assigned before Serialize reads them.
	/// </summary>
	[DontObfuscate]
    public class ChartVisualData
    {
        public ChartVisualData()
        {
            DipScalingRatio = 1;
            Axes = new AxisVisualDataList();
            Series = new SeriesVisualDataList();
        }

        public AxisVisualDataList Axes
        {
            get;
            set;
        }

        public SeriesVisualDataList Series
        {
            get;
            set;
        }

		public ChartTitleVisualData Title
		{
			get;
			set;
		}

		public ChartTitleVisualData Subtitle
		{
			get;
			set;
		}

        public double Width
        {
            get;
            set;
        }

        public double Height
        {
            get;
            set;
        }

        public RectData ContentArea
        {
            get;
            set;
        }

        public RectData CentralArea
        {
            get;
            set;
        }

        public RectData PlotArea
        {
            get;
            set;
        }

        public string Name
        {
            get;
            set;
        }

        public bool IsViewportScaled
        {
			get;
			set;
        }

        public System.Windows.Controls.Primitives.Popup DefaultTooltip
        {
            get;
            set;
        }

        /// <summary>
        /// Converts every child's coordinates to fractions of that child's own viewport, not of
        /// this chart's Width and Height. It neither reads nor sets IsViewportScaled. It is not
        /// idempotent: a second call divides already-fractional values again, so run it once per
        /// snapshot.
        /// </summary>
        public void ScaleByViewport()
        {
            foreach (var axis in this.Axes)
            {
                axis.ScaleByViewport();
            }

            foreach (var series in this.Series)
            {
                series.ScaleByViewport();
            }

			if (this.Title != null)
			{
				this.Title.ScaleByViewport();
			}

			if (this.Subtitle != null)
			{
				this.Subtitle.ScaleByViewport();
			}
		}

		/// <summary>
		/// The bounds always start at the origin, so a 640 by 480 chart gives left 0, top 0, width
		/// 640, height 480; the plot, content and central areas are kept separately.
		/// </summary>
		public RectData GetBounds()
		{
			return new RectData(0, 0, this.Width, this.Height);
		}

        /// <summary>
        /// Builds the object text by concatenation in a fixed key order. Axis and series elements
        /// are joined with ", ", so nothing trails the last element and an empty list gives an
        /// empty array.
        /// </summary>
        public string Serialize()
        {
            StringBuilder compositeJson = new StringBuilder();

            compositeJson.AppendLine("{");

            // The chart name is wrapped in single quotes here, while series and axis names use
            // double quotes.
            if (Name != null)
            {
                compositeJson.AppendLine("name: '" + Name + "',");
            }

            compositeJson.AppendLine("width: " + Width + ",");
            compositeJson.AppendLine("height: " + Height + ",");
            // PlotArea, ContentArea and CentralArea are read directly, so all three must be
            // assigned; none of them is optional in the output.
            compositeJson.AppendLine("plotArea: " + "{ left: " + PlotArea.Left + ", top: " + PlotArea.Top + ", width: " + PlotArea.Width + ", height: " + PlotArea.Height + "}, ");
            compositeJson.AppendLine("contentArea: " + "{ left: " + ContentArea.Left + ", top: " + ContentArea.Top + ", width: " + ContentArea.Width + ", height: " + ContentArea.Height + "}, ");
            compositeJson.AppendLine("centralArea: " + "{ left: " + CentralArea.Left + ", top: " + CentralArea.Top + ", width: " + CentralArea.Width + ", height: " + CentralArea.Height + "}, ");
            compositeJson.AppendLine("isViewportScaled: " + (IsViewportScaled ? "true" : "false") + ", ");
            compositeJson.AppendLine("axes: [");
            for (int i = 0; i < Axes.Count; i++)
            {
                if (i != 0)
                {
                    compositeJson.Append(", ");
                }

                compositeJson.Append(Axes[i].Serialize());
            }

            compositeJson.AppendLine("],");

            compositeJson.AppendLine("series: [");

            for (int i = 0; i < Series.Count; i++)
            {
                if (i != 0)
                {
                    compositeJson.Append(", ");
                }

                compositeJson.Append(Series[i].Serialize());
            }

            // The series array closes without a comma, so every later key (title, subtitle and
            // dipScalingRatio) carries a leading comma instead.
            compositeJson.AppendLine("]");

			if (this.Title != null)
			{
				compositeJson.AppendLine(", title: " + this.Title.Serialize());
			}

			if (this.Subtitle != null)
			{
				compositeJson.AppendLine(", subtitle: " + this.Subtitle.Serialize());
			}

            compositeJson.Append(", dipScalingRatio: " + this.DipScalingRatio.ToString());

			compositeJson.AppendLine("}");

            return compositeJson.ToString();
        }

        /// <summary>
        /// Every series whose Name equals seriesName contributes, so duplicate names merge into one
        /// result, and Layers are not searched. Each tagged shape appends its own point lists
        /// through GetPointsOverride, and the result is an array of arrays of { x, y } objects.
        /// With no match the text is just an empty outer array.
        /// </summary>
        public string GetSerializedSeriesPoints(string seriesName, string tag, GetPointsSettings settings)
        {
            List<List<PointData>> points = new List<List<PointData>>();

            for (int j = 0; j < Series.Count; j++)
            {
                if (Series[j].Name == seriesName)
                {

                    List<PrimitiveVisualData> shapes = Series[j].Shapes.ContainingTag(tag);

                    for (int i = 0; i < shapes.Count; i++)
                    {
                        shapes[i].GetPointsOverride(points, settings);
                    }
                }

            }

            // For two polylines, one with the point (1,2) and one with (3,4) and (5,6), this
            // yields [ [{ x: 1, y: 2}], [{ x: 3, y: 4}, { x: 5, y: 6}] ] spread over several
            // lines.
            StringBuilder sb = new StringBuilder();

            sb.AppendLine("[");
            for (int i = 0; i < points.Count; i++)
            {
                List<PointData> polyPoints = points[i];
                // Inner lists are separated by commas, so the outer array reads as an array
                // of arrays.
                if (i != 0)
                {
                    sb.Append(", ");
                }
                sb.AppendLine("[");
                for (int j = 0; j < polyPoints.Count; j++)
                {
                    if (j != 0)
                    {
                        sb.Append(", ");
                    }

                    sb.Append("{ x: " + polyPoints[j].X + ", y: " + polyPoints[j].Y + "}");
                }
                sb.AppendLine("]");
            }
            sb.AppendLine("]");

            return sb.ToString();
        }

        /// <summary>
        /// Written as the last key of Serialize; nothing in this file scales coordinates by it.
        /// </summary>
        public double DipScalingRatio { get; set; }
    }

	[DontObfuscate]
    public class ChartTitleVisualDataList : List<ChartTitleVisualData>
    {

    }

	/// <summary>
	/// Title text layout. Width and Height mirror Viewport, so both need Viewport to be set, while
	/// TextPlotArea is the only value the scaling methods rewrite.
	/// </summary>
	[DontObfuscate]
	public class ChartTitleVisualData
	{
		public ChartTitleVisualData()
		{
			this.Appearance = new LabelAppearanceData();
		}
		public double Width
		{
			get
			{
				return this.Viewport.Width;
			}
		}

		public double Height
		{
			get
			{
				return this.Viewport.Height;
			}
		}

		public RectData Viewport
		{
			get;
			set;
		}

		public RectData TextPlotArea
		{
			get;
			set;
		}

		public LabelAppearanceData Appearance
		{
			get;
			set;
		}

		public string Serialize()
		{
			StringBuilder sb = new StringBuilder();

			sb.AppendLine("{");
			// Viewport, TextPlotArea and Appearance are each serialized directly, so all three
			// must be present; the constructor supplies only Appearance.
			sb.AppendLine("viewport: " + this.Viewport.Serialize() + ", ");
			sb.AppendLine("textPlotArea: " + this.TextPlotArea.Serialize() + ", ");
			sb.AppendLine("appearance: " + this.Appearance.Serialize());
			sb.AppendLine("}");

			return sb.ToString();
		}

		/// <summary>
		/// Maps TextPlotArea into the given rectangle's unit space. For example, text at left 150
		/// and width 50, in a viewport at left 100 and width 200, becomes left 0.25 and width 0.25.
		/// Axes pass their LabelsViewport here; the parameterless overload uses this title's own
		/// Viewport.
		/// </summary>
		internal void ScaleByViewport(RectData viewport)
		{
			double left = (this.TextPlotArea.Left - viewport.Left) / viewport.Width;
			double top = (this.TextPlotArea.Top - viewport.Top) / viewport.Height;
			double width = this.TextPlotArea.Width / viewport.Width;
			double height = this.TextPlotArea.Height / viewport.Height;
			this.TextPlotArea = new RectData(left, top, width, height);
		}
		internal void ScaleByViewport()
		{
			double left = (this.TextPlotArea.Left - this.Viewport.Left) / this.Viewport.Width;
			double top = (this.TextPlotArea.Top - this.Viewport.Top) / this.Viewport.Height;
			double width = this.TextPlotArea.Width / this.Viewport.Width;
			double height = this.TextPlotArea.Height / this.Viewport.Height;
			this.TextPlotArea = new RectData(left, top, width, height);
		}
		/// <summary>
		/// Multiplies back by the viewport size only and does not add the viewport's Left and Top,
		/// so the result is measured from the viewport's origin: left 0.25 with width 200 gives 50,
		/// not 150.
		/// </summary>
		internal void UnScaleByViewport(Rect viewport)
		{
			double left = this.TextPlotArea.Left * viewport.Width;
			double top = this.TextPlotArea.Top * viewport.Height;
			double width = this.TextPlotArea.Width * viewport.Width;
			double height = this.TextPlotArea.Height * viewport.Height;
			this.TextPlotArea = new RectData(left, top, width, height);
		}
		internal void UnScaleByViewport()
		{
			double left = this.TextPlotArea.Left * this.Viewport.Width;
			double top = this.TextPlotArea.Top * this.Viewport.Height;
			double width = this.TextPlotArea.Width * this.Viewport.Width;
			double height = this.TextPlotArea.Height * this.Viewport.Height;
			this.TextPlotArea = new RectData(left, top, width, height);
		}
	}

	[DontObfuscate]
	public class SeriesVisualDataList : List<SeriesVisualData>
	{

	}

	/// <summary>
	/// One series' drawn content. Shapes, markers, pointer tooltips, callouts and Layers all start
	/// as empty lists; Layers holds nested series that scale and serialize recursively.
	/// </summary>
	[DontObfuscate]
	public class SeriesVisualData
	{
		public SeriesVisualData()
		{
			this.Shapes = new PrimitiveVisualDataList();
			this.MarkerShapes = new MarkerVisualDataList();
			this.PointerTooltips = new PointerTooltipVisualDataList();
			this.CalloutShapes = new CalloutVisualDataList();
			this.Layers = new SeriesVisualDataList();
		}

		public string Name
		{
			get;
			set;
		}

		public string Type
		{
			get;
			set;
		}

		public RectData Viewport
		{
			get;
			set;
		}

		public double Opacity
		{
			get;
			set;
		}

		public PrimitiveVisualDataList Shapes
		{
			get;
			set;
		}

		public PointerTooltipVisualDataList PointerTooltips
		{
			get;
			set;
		}

		public MarkerVisualDataList MarkerShapes
		{
			get;
			set;
		}

		public CalloutVisualDataList CalloutShapes
		{
			get;
			set;
		}

		public SeriesVisualDataList Layers
		{
			get;
			set;
		}

		/// <summary>
		/// Flattened raster data. Serialize writes this array and PixelWidth only when Pixels is
		/// set, and it never writes PixelHeight.
		/// </summary>
		public int[] Pixels
		{
			get;
			set;
		}

		public int PixelWidth
		{
			get;
			set;
		}

		public int PixelHeight
		{
			get;
			set;
		}

		/// <summary>
		/// Scales every shape list against this series' Viewport, which must be set. Nested layers
		/// then scale against their own Viewport, not the parent's.
		/// </summary>
		internal virtual void ScaleByViewport()
		{
			foreach (var shape in this.Shapes)
			{
				shape.ScaleByViewport(this.Viewport);
			}

			foreach (var shape in this.MarkerShapes)
			{
				shape.ScaleByViewport(this.Viewport);
			}

			foreach (var shape in this.PointerTooltips)
			{
				shape.ScaleByViewport(this.Viewport);
			}

			foreach (var shape in this.CalloutShapes)
			{
				shape.ScaleByViewport(this.Viewport);
			}

			foreach (var series in this.Layers)
			{
				series.ScaleByViewport();
			}
		}

		/// <summary>
		/// Key order matters to subclasses: the layers array closes without a comma just before
		/// SerializeExtraProperties runs.
		/// </summary>
		public virtual string Serialize()
		{
			StringBuilder sb = new StringBuilder();

			sb.AppendLine("{");

			if (this.Name != null)
			{
				sb.AppendLine("name: \"" + Name + "\",");
			}

			sb.AppendLine("type: \"" + Type + "\", ");
			sb.AppendLine("opacity: " + Opacity + ", ");
			sb.AppendLine("viewport: " + "{ left: " + Viewport.Left + ", top: " + Viewport.Top + ", width: " + Viewport.Width + ", height: " + Viewport.Height + "}, ");

			sb.AppendLine("shapes: [");
			for (int i = 0; i < this.Shapes.Count; i++)
			{
				if (i != 0)
				{
					sb.Append(", ");
				}

				sb.Append(this.Shapes[i].Serialize());
			}
			sb.AppendLine("],");

			sb.AppendLine("pointerTooltips: [");
			for (int i = 0; i < this.PointerTooltips.Count; i++)
			{
				if (i != 0)
				{
					sb.Append(", ");
				}

				sb.Append(this.PointerTooltips[i].Serialize());
			}
			sb.AppendLine("],");

            // Callouts are written only when there is at least one, under the lowercase key
            // calloutshapes, so readers must allow for the key being absent.
            if (this.CalloutShapes != null &&
                this.CalloutShapes.Count > 0)
            {
                sb.AppendLine("calloutshapes: [");
                for (int i = 0; i < this.CalloutShapes.Count; i++)
                {
                    if (i != 0)
                    {
                        sb.Append(", ");
                    }

                    sb.Append(this.CalloutShapes[i].Serialize());
                }
                sb.AppendLine("],");
            }

			sb.AppendLine("markerShapes: [");
			for (int i = 0; i < this.MarkerShapes.Count; i++)
			{
				if (i != 0)
				{
					sb.Append(", ");
				}

				sb.Append(this.MarkerShapes[i].Serialize());
			}
			sb.AppendLine("],");

			sb.AppendLine("layers: [");
			for (int i = 0; i < this.Layers.Count; i++)
			{
				if (i != 0)
				{
					sb.Append(", ");
				}

				sb.Append(this.Layers[i].Serialize());
			}
			sb.AppendLine("]");

			this.SerializeExtraProperties(sb);

			// Pixels follow with a leading comma and each int is written in decimal; a 2 by 2
			// raster appears as four numbers followed by pixelWidth 2.
			if (this.Pixels != null)
			{
				sb.AppendLine(", pixels: [");
				for (int i = 0; i < this.Pixels.Length; i++)
				{
					if (i != 0)
					{
						sb.Append(", ");
					}

					sb.Append(this.Pixels[i].ToString());
				}

				sb.AppendLine("], ");
				sb.AppendLine("pixelWidth: " + this.PixelWidth + ", ");
			}

			sb.AppendLine("}");

			return sb.ToString();
		}

		/// <summary>
		/// Hook for derived series. Because it runs right after the closing layers bracket, any
		/// text it appends must begin with a comma.
		/// </summary>
		internal virtual void SerializeExtraProperties(StringBuilder sb)
		{
		}
	}

	[DontObfuscate]
    public class MarkerVisualDataList : List<MarkerVisualData>
    {

    }

	/// <summary>
	/// A marker's centre point plus optional Bounds; ScaleByViewport converts both into the owning
	/// series' viewport space.
	/// </summary>
	[DontObfuscate]
    public class MarkerVisualData
    {
        public double X
        {
            get;
            set;
        }

        public double Y
        {
            get;
            set;
        }

        public int Index
        {
            get;
            set;
        }

        public PrimitiveAppearanceData MarkerAppearance
        {
            get;
            set;
        }

		public string MarkerType
		{
			get;
			set;
		}

		public System.Windows.DataTemplate ContentTemplate
		{
			get;
			set;
		}

		public bool IsVisible
		{
			get;
			set;
		}

        public string Serialize()
        {
            // Optional values degrade instead of failing: a missing appearance is written as null
            // and Bounds is left out entirely. MarkerType is quoted as it stands, so a null type
            // writes an empty string.
            String serializedShape = "{ x: " + X + ", y: " + Y + ", index: " + Index 
				+ ", markerAppearance: " + (this.MarkerAppearance != null ? this.MarkerAppearance.Serialize() : "null")
				+ ", markerType: \"" + this.MarkerType + "\""
				+ ", isVisible: " + (this.IsVisible ? "true" : "false");

			if (this.Bounds != null)
			{
				serializedShape += ", bounds: " + "{ left: " + Bounds.Left + ", top:" + Bounds.Top + ", width:" + Bounds.Width + ", height: " + Bounds.Height + "}";
			}

			serializedShape += " }";

            return serializedShape;
        }

		/// <summary>
		/// Bounds are scaled edge by edge and rebuilt from the differences. A box at left 120 and
		/// width 40, in a viewport at left 100 and width 200, gives left 0.1 and right 0.3, hence
		/// width 0.2.
		/// </summary>
		internal void ScaleByViewport(RectData viewport)
		{
			this.X = (this.X - viewport.Left) / viewport.Width;
			this.Y = (this.Y - viewport.Top) / viewport.Height;

			if (this.Bounds != null)
			{
				double left = (this.Bounds.Left - viewport.Left) / viewport.Width;
				double top = (this.Bounds.Top - viewport.Top) / viewport.Height;
				double right = (this.Bounds.Left + this.Bounds.Width - viewport.Left) / viewport.Width;
				double bottom = (this.Bounds.Top + this.Bounds.Height - viewport.Top) / viewport.Height;
				this.Bounds = new RectData(left, top, right - left, bottom - top);
			}
		}

		public RectData Bounds
		{
			get;
			set;
		}
    }

	[DontObfuscate]
	public class AxisVisualDataList : List<AxisVisualData>
	{
	}

	/// <summary>
	/// Axis rendering data. The constructor supplies an empty label list and an empty Title, but
	/// Type, the viewports and the line primitives start unassigned.
	/// </summary>
	[DontObfuscate]
	public class AxisVisualData
	{
		public AxisVisualData()
		{
			this.TickMarksLength = 0;
			this.Labels = new AxisLabelVisualDataList();
			this.Title = new ChartTitleVisualData();
		}

		public string Name
		{
			get;
			set;
		}

		public string Type
		{
			get;
			set;
		}

		public RectData Viewport
		{
			get;
			set;
		}

		public double TickMarksLength
		{
			get;
			set;
		}

		public PrimitiveVisualData TickMarks
		{
			get;
			set;
		}

		public AxisLabelVisualDataList Labels
		{
			get;
			set;
		}

		public PrimitiveVisualData AxisLine
		{
			get;
			set;
		}

		public PrimitiveVisualData MajorLines
		{
			get;
			set;
		}

		public PrimitiveVisualData MinorLines
		{
			get;
			set;
		}

		public PrimitiveVisualData Strips
		{
			get;
			set;
		}

		public RectData LabelsPlotArea
		{
			get;
			set;
		}

		public RectData LabelsViewport
		{
			get;
			set;
		}

		public ChartTitleVisualData Title
		{
			get;
			set;
		}

		public List<RectangleVisualData> AnnotationBackings
		{
			get;
			set;
		}

		/// <summary>
		/// Only the three named Y-axis types count as vertical; any other Type, including unknown
		/// ones, is treated as horizontal. Type and all five primitives are dereferenced without
		/// null checks, so they must be set first.
		/// </summary>
		internal void ScaleByViewport()
		{
			bool isHorizontal = true;
			if (this.Type.Equals("NumericYAxis") || this.Type.Equals("CategoryYAxis") || this.Type.Equals("PercentChangeYAxis"))
			{
				isHorizontal = false;
			}

			// Labels, tick marks, the axis line, the title and annotation backings use
			// LabelsViewport, whereas major lines, minor lines and strips use Viewport.
			foreach (var label in this.Labels)
			{
				label.ScaleByViewport(this.LabelsViewport, isHorizontal);
			}

			this.TickMarks.ScaleByViewport(this.LabelsViewport);
			this.AxisLine.ScaleByViewport(this.LabelsViewport);

			if (this.Title != null)
			{
				this.Title.ScaleByViewport(this.LabelsViewport);
			}

			this.MajorLines.ScaleByViewport(this.Viewport);
			this.MinorLines.ScaleByViewport(this.Viewport);
			this.Strips.ScaleByViewport(this.Viewport);

			if (this.AnnotationBackings != null)
			{
				foreach (var backingRect in this.AnnotationBackings)
				{
					backingRect.ScaleByViewport(this.LabelsViewport);
				}
			}
		}

		/// <summary>
		/// Unlike the chart and series, this writes tickMarksLength as a quoted string. Viewport
		/// and LabelsViewport are required, while LabelsPlotArea and AnnotationBackings are
		/// optional.
		/// </summary>
		public string Serialize()
		{
			StringBuilder sb = new StringBuilder();

			sb.AppendLine("{");

			if (this.Name != null)
			{
				sb.AppendLine("name: \"" + Name + "\",");
			}

			sb.AppendLine("type: \"" + Type + "\", ");

			sb.AppendLine("tickMarksLength: \"" + TickMarksLength.ToString() + "\", ");
			sb.AppendLine("viewport: " + this.Viewport.Serialize() + ", ");
			sb.AppendLine("labelsViewport: " + this.LabelsViewport.Serialize() + ", ");

			if (this.LabelsPlotArea != null)
			{
				sb.AppendLine("labelsPlotArea: " + this.LabelsPlotArea.Serialize() + ", ");
			}

			sb.AppendLine("labels: [");
			for (int i = 0; i < Labels.Count; i++)
			{
				if (i != 0)
				{
					sb.Append(", ");
				}

				sb.Append(this.Labels[i].Serialize());
			}

			sb.AppendLine("],");

			if (this.Title != null)
			{
				sb.AppendLine("title: " + (this.Title != null ? this.Title.Serialize() : "null") + ", ");
			}

			sb.AppendLine("axisLine: " + (this.AxisLine != null ? this.AxisLine.Serialize() : "null") + ", ");
			sb.AppendLine("tickMarks: " + (this.TickMarks != null ? this.TickMarks.Serialize() : "null") + ", ");

			if (this.AnnotationBackings != null)
			{
				sb.AppendLine("annotationBackings: [");
				for (int i = 0; i < this.AnnotationBackings.Count; i++)
				{
					if (i != 0)
					{
						sb.Append(", ");
					}

					sb.Append(this.AnnotationBackings[i].Serialize());
				}
				sb.AppendLine("],");
			}

			// Major lines, minor lines and strips are written only when AxisLine exists, so an
			// axis without a line omits them even if they are set.
			if (this.AxisLine != null)
			{
				sb.AppendLine("majorLines: " + (this.MajorLines != null ? this.MajorLines.Serialize() : "null") + ", ");
				sb.AppendLine("minorLines: " + (this.MinorLines != null ? this.MinorLines.Serialize() : "null") + ", ");
				sb.AppendLine("strips: " + (this.Strips != null ? this.Strips.Serialize() : "null"));
			}

			sb.AppendLine("}");

			return sb.ToString();
		}
	}

	[DontObfuscate]
	public class AxisLabelVisualDataList : List<AxisLabelVisualData>
	{
	}

	/// <summary>
	/// One axis label. LabelPosition is the single coordinate along the axis direction, while
	/// Position and Size place the label box in two dimensions.
	/// </summary>
	[DontObfuscate]
	public class AxisLabelVisualData
	{
		/// <summary>
		/// The underlying value of the label.
		/// </summary>
		public object LabelValue
		{
			get;
			set;
		}

		public double LabelPosition
		{
			get;
			set;
		}

		public PointData Position
		{
			get;
			set;
		}

        public PointData PanelPosition
        {
            get;
            set;
        }

		public LabelAppearanceData Appearance
		{
			get;
			set;
		}

        public SizeData Size
        {
            get;
            set;
        }

		/// <summary>
		/// Position, Size and PanelPosition start as NaN, so a label that is never positioned
		/// serializes NaN and stays NaN through scaling.
		/// </summary>
		public AxisLabelVisualData()
		{
			this.Position = new PointData(Double.NaN, Double.NaN); this.Size = new SizeData(Double.NaN, Double.NaN);
            this.PanelPosition = new PointData(Double.NaN, Double.NaN); 
		}

		public string Serialize()
		{
			StringBuilder sb = new StringBuilder();

			sb.AppendLine("{");

			sb.AppendLine("position: " + "{ x: " + Position.X + ", y: " + Position.Y + "},");
			sb.AppendLine("size: " + "{ width: " + Size.Width + ", height: " + Size.Height + "},");
			sb.AppendLine("labelPosition: " + this.LabelPosition + ",");
			sb.AppendLine("appearance: " + (this.Appearance != null ? this.Appearance.Serialize() : "null"));

			sb.AppendLine("}");

			return sb.ToString();
		}

		/// <summary>
		/// LabelPosition is scaled along one axis only: on a vertical axis with viewport top 50 and
		/// height 400, a position of 250 becomes 0.5. Position is shifted and divided on both axes,
		/// while Size is only divided.
		/// </summary>
		internal void ScaleByViewport(RectData viewport, bool isHorizontal)
		{
			if (isHorizontal)
			{
				this.LabelPosition = (this.LabelPosition - viewport.Left) / viewport.Width;
            }
			else
			{
				this.LabelPosition = (this.LabelPosition - viewport.Top) / viewport.Height;
			}

			double left = (this.Position.X - viewport.Left) / viewport.Width;
			double top = (this.Position.Y - viewport.Top) / viewport.Height;

			this.Position = new PointData(left, top);

			double width = this.Size.Width / viewport.Width;
			double height = this.Size.Height / viewport.Height;

			this.Size = new SizeData(width, height);
		}
	}


	[DontObfuscate]
	public class PointerTooltipVisualDataList : List<PointerTooltipVisualData>
	{

	}

	[DontObfuscate]
	public class CalloutVisualDataList : List<CalloutVisualData>
	{
	}

	/// <summary>
	/// A callout box with its text and leader line. Background, Text and Line must all be set,
	/// because Serialize calls each of them directly and scaling touches Background and Line.
	/// </summary>
	[DontObfuscate]
	public class CalloutVisualData
	{
		public RectangleVisualData Background { get; set; }
		public LabelAppearanceData Text { get; set; }
		public LineVisualData Line { get; set; }

		public double Left { get; set; }
		public double Top { get; set; }

		public double MarginLeft { get; set; }
		public double MarginTop { get; set; }

		public string Serialize()
		{
			StringBuilder sb = new StringBuilder();

			sb.AppendLine("{");
			sb.AppendLine("left: " + this.Left.ToString() + ",");
			sb.AppendLine("top: " + this.Top.ToString() + ",");
			sb.AppendLine("marginLeft: " + this.MarginLeft.ToString() + ",");
			sb.AppendLine("marginTop: " + this.MarginTop.ToString() + ",");
			sb.AppendLine("background: " + this.Background.Serialize() + ",");
			sb.AppendLine("text: " + this.Text.Serialize() + ",");
			sb.AppendLine("line: " + this.Line.Serialize());
			sb.AppendLine("}");

			return sb.ToString();
		}

		public void ScaleByViewport(RectData viewport)
		{
			// Left and Top are positions, so they are shifted by the viewport origin first.
			// Margins are distances and are only divided: MarginLeft 20 in a 200-wide viewport
			// becomes 0.1.
			this.Left = (this.Left - viewport.Left) / viewport.Width;
			this.Top = (this.Top - viewport.Top) / viewport.Height;

			this.MarginLeft = this.MarginLeft / viewport.Width;
			this.MarginTop = this.MarginTop / viewport.Height;

			this.Background.ScaleByViewport(viewport);
			this.Line.ScaleByViewport(viewport);
		}
	}

	internal static class VisualExportHelper
	{
		/// <summary>
		/// Gets the canvas bounds of a text block after applying its rotate and translate transforms.
		/// </summary>
        public static Rect GetRotatedBounds(TextBlock textBlock)
        {
            // Starts from the attached Canvas.Left and Canvas.Top values, which are NaN when never
            // set, and from the element's laid-out size.
            Point canvasLocation = new Point(Canvas.GetLeft(textBlock), Canvas.GetTop(textBlock));
            Rect bounds = new Rect(canvasLocation.X, canvasLocation.Y, textBlock.ActualWidth, textBlock.ActualHeight);
            Transform transform = textBlock.RenderTransform;
            if (transform == null)
            {
                return bounds;
            }
            double angle = 0;
            double translateX = 0, translateY = 0;
            RotateTransform rotation = null;
            // Only a bare RotateTransform or a TransformGroup is inspected. A lone
            // TranslateTransform or any other transform returns the unrotated canvas box, and
            // inside a group the last rotate and the last translate found win.
            if (transform is RotateTransform)
            {
                rotation = transform as RotateTransform;
                angle = rotation.Angle;
            }
            else if (transform is TransformGroup)
            {
                foreach (var transformation in (transform as TransformGroup).Children)
                {
                    if (transformation is RotateTransform)
                    {
                        rotation = transformation as RotateTransform;
                        angle = rotation.Angle;
                    }
                    if (transformation is TranslateTransform)
                    {
                        TranslateTransform translation = transformation as TranslateTransform;
                        translateX = translation.X;
                        translateY = translation.Y;
                    }
                }
            }
            // Rotation is applied before translation, whatever their order inside the group, using
            // the rotation's own centre; the translation then shifts the rotated box.
            if (rotation != null)
            {
                bounds = RectUtil.RotateAboutPoint(bounds, rotation.CenterX, rotation.CenterY, angle);
            }
            bounds.X += translateX;
            bounds.Y += translateY;
            return bounds;
        }
	}

	/// <summary>
	/// Extension method that writes a WPF Rect in the same { left, top, width, height } form used
	/// for rectangles elsewhere in the serialized output.
	/// </summary>
	internal static class VisualDataSerializer
	{
		public static string Serialize(this Rect rect)
		{
			return "{ left: " + rect.Left + ", top: " + rect.Top + ", width: " + rect.Width + ", height: " + rect.Height + " }";
		}
	}
}
