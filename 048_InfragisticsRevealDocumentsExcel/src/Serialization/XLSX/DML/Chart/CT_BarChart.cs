/*
 * Holds a bar chart's settings read from a chart part and presents them to the rest of the program
 * through IChart. During reading, SetProperty receives each child value by property id. It keeps
 * gap width, overlap, series lines, axis ids and extensions itself, and passes every other id to
 * the shared bar-chart group. GetChartType then combines the group's grouping and bar direction
 * into one chart type, except when the plot area also holds a stock chart, which decides the type
 * instead.
 */
using System;
using System.Collections.Generic;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart {
	class CT_BarChart : Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty, IChart {
		#region Fields
		private CT_GapAmount gapWidthField;
		private CT_Overlap overlapField;
		private System.Collections.Generic.List<CT_ChartLines> serLinesField;
		private System.Collections.Generic.List<CT_UnsignedInt> axIdField;
		private System.Collections.Generic.List<CT_Extension> extLstField;
		/// <summary>
		/// Settings shared with other bar-type charts, such as grouping, direction, vary-colors and
		/// the series. The Group getter creates this object on first use, so Group never returns
		/// null.
		/// </summary>
		private EG_BarChartShared _group;
		/// <summary>
		/// SerLines and AxId are created here so SetProperty can append to them straight away;
		/// ExtLst stays null until an extension list is read.
		/// </summary>
		public CT_BarChart() {
			this.serLinesField = new System.Collections.Generic.List<CT_ChartLines>();
			this.axIdField = new System.Collections.Generic.List<CT_UnsignedInt>();
			
		}
		#endregion
		#region Properties
		public CT_GapAmount GapWidth {
			get {
				return this.gapWidthField;
			}
			set {
				this.gapWidthField = value;
			}
		}
		public CT_Overlap Overlap {
			get {
				return this.overlapField;
			}
			set {
				this.overlapField = value;
			}
		}
		public System.Collections.Generic.List<CT_ChartLines> SerLines {
			get {
				return this.serLinesField;
			}
			set {
				this.serLinesField = value;
			}
		}
		public System.Collections.Generic.List<CT_UnsignedInt> AxId {
			get {
				return this.axIdField;
			}
			set {
				this.axIdField = value;
			}
		}
		public System.Collections.Generic.List<CT_Extension> ExtLst {
			get {
				return this.extLstField;
			}
			set {
				this.extLstField = value;
			}
		}
		public EG_BarChartShared Group {
			get {
				if (this._group == null) {
					this._group = new EG_BarChartShared();
				}
				return this._group;
			}
		}
		#endregion
		#region Methods
		/// <summary>
		/// Called once per child value during reading. Single-valued ids overwrite the earlier
		/// value, list ids append, and unknown ids go to the group.
		/// </summary>
		public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, Object value) {
			switch (propId) {
				case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Chart_GapWidth:
					this.GapWidth = value as CT_GapAmount;
					break;
				case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Chart_Overlap:
					this.Overlap = value as CT_Overlap;
					break;
				case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Chart_SerLines:
					// Repeated series-lines or axis-id elements build up in reading order. A value
					// of the wrong type is added as null.
					this.SerLines.Add(value as CT_ChartLines);
					break;
				case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Chart_AxId:
					this.AxId.Add(value as CT_UnsignedInt);
					break;
				case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Chart_ExtLst_barpie:
					this.ExtLst = (System.Collections.Generic.List<CT_Extension>)(value as CT_ExtensionList);
					break;
				default:
					// Ids this chart doesn't handle reach the group only when it reports them as
					// its own; any other id is dropped without an error.
					if (this.Group.HasProperty(propId)) {
						this.Group.SetProperty(propId, value);
					}
					break;
			}
		}
		public override String ToString() {
			Type type = this.GetType();
			if (type == null) {
				return base.ToString();
			}
			else {
				return type.Name;
			}
		}
		Infragistics.Reveal.Documents.Excel.Charts.ChartType IChart.GetChartType(CT_ChartSpace chartSpace, ISeries ser) {
			// When the plot area also has a stock chart, that chart decides the type for this
			// series. A null chartSpace, as passed for combo series, skips this check.
			CT_StockChart stockChart = chartSpace != null && chartSpace.Chart != null && chartSpace.Chart.PlotArea != null ? chartSpace.Chart.PlotArea.StockChart : null; if (stockChart != null) return ((IChart)stockChart).GetChartType(chartSpace, ser);

			var group = this.Group;
			var grouping = group != null ? group.Grouping : null;
			// A missing grouping element counts as standard, which reaches the default case below.
			var groupingValue = grouping == null ? ST_BarGrouping.standard : grouping.Val;

			var barDir = this.Group.BarDir; // Group.BarDir can be null apparently

			ST_BarDir? barDirValue = barDir == null ? (ST_BarDir?)null : barDir.Val;

			// Only an explicit col direction gives a column type; a missing or bar direction gives
			// a bar type. For example, percentStacked with col yields ColumnStacked100, and
			// stacked with no direction yields BarStacked.
			bool isVertical = barDirValue != null && barDirValue.Value == ST_BarDir.col;

			switch (groupingValue) {
				case ST_BarGrouping.clustered:
					if (isVertical)
						return Infragistics.Reveal.Documents.Excel.Charts.ChartType.ColumnClustered; else return Infragistics.Reveal.Documents.Excel.Charts.ChartType.BarClustered;
				case ST_BarGrouping.stacked:
					if (isVertical)
						return Infragistics.Reveal.Documents.Excel.Charts.ChartType.ColumnStacked; else return Infragistics.Reveal.Documents.Excel.Charts.ChartType.BarStacked;
				case ST_BarGrouping.percentStacked:
					if (isVertical)
						return Infragistics.Reveal.Documents.Excel.Charts.ChartType.ColumnStacked100; else return Infragistics.Reveal.Documents.Excel.Charts.ChartType.BarStacked100;
				// Standard grouping, or any grouping not listed above, maps to clustered in the
				// chart's direction.
				default:
					if (isVertical)
						return Infragistics.Reveal.Documents.Excel.Charts.ChartType.ColumnClustered; else return Infragistics.Reveal.Documents.Excel.Charts.ChartType.BarClustered;
			}
		}
		Infragistics.Reveal.Documents.Excel.Charts.SeriesType IChart.SeriesType { get { return Infragistics.Reveal.Documents.Excel.Charts.SeriesType.Bar; } }
		ST_Shape? IChart.ST_Shape { get { return null; } }
		List<ISeries> IChart.GetSeries() { return DMLChartUtils.ToISeriesList(this.Group.Ser); }

		int? IChart.GetHoleSize() { return null; }
		int? IChart.GetFirstSliceAngle() { return null; }
		/// <summary>
		/// Only the first series-lines entry is reported; an empty list gives null.
		/// </summary>
		CT_ChartLines IChart.GetSerLines() { if (this.SerLines == null || this.SerLines.Count <= 0) return null; return this.SerLines[0]; }
		/// <summary>
		/// The signed overlap widens to int, so -40 is returned as -40; no overlap element gives
		/// null.
		/// </summary>
		int? IChart.GetOverlap() { if (this.Overlap == null) return null; return this.Overlap.Val; }
		bool? IChart.GetVaryColors() { if (this.Group.VaryColors == null) return null; return (bool)this.Group.VaryColors; }

		/// <summary>
		/// This chart reports no gap depth, only its gap width, which is null when no gap-width
		/// element was read.
		/// </summary>
		void IChart.GetGap(out CT_GapAmount depth, out CT_GapAmount width) { depth = null; width = this.GapWidth; }
		List<CT_UnsignedInt> IChart.AxisIds { get { return AxId; } }
		#endregion
	} //CT_BarChart
} //Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
