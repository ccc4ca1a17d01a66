/*
 * Holds a doughnut chart's settings read from a chart part and presents them through IChart.
 * SetProperty keeps the first-slice angle, hole size and extensions itself and passes other ids to
 * the shared pie-chart group, which owns the series. GetChartType chooses between a plain and an
 * exploded doughnut by looking only at the first series' explosion. Axis, gap, overlap and
 * series-line queries return null.
 */
using System;
using System.Collections.Generic;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart {
	class CT_DoughnutChart : Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty, IChart {
		#region Fields
		private CT_FirstSliceAng firstSliceAngField;
		private CT_HoleSize holeSizeField;
		private System.Collections.Generic.List<CT_Extension> extLstField;
		private EG_PieChartShared _group;
		public CT_DoughnutChart() {
			
		}
		#endregion
		#region Properties
		public CT_FirstSliceAng FirstSliceAng {
			get {
				return this.firstSliceAngField;
			}
			set {
				this.firstSliceAngField = value;
			}
		}
		public CT_HoleSize HoleSize {
			get {
				return this.holeSizeField;
			}
			set {
				this.holeSizeField = value;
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
		public EG_PieChartShared Group {
			get {
				if (this._group == null) {
					this._group = new EG_PieChartShared();
				}
				return this._group;
			}
		}
		#endregion
		#region Methods
		public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, Object value) {
			switch (propId) {
				case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Chart_FirstSliceAng:
					this.FirstSliceAng = value as CT_FirstSliceAng;
					break;
				case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Chart_HoleSize:
					this.HoleSize = value as CT_HoleSize;
					break;
				case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Chart_ExtLst_barpie:
					this.ExtLst = (System.Collections.Generic.List<CT_Extension>)(value as CT_ExtensionList);
					break;
				default:
					// Ids outside the three above reach the group only when it claims them; the
					// rest are dropped.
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
			// Only the first series counts. An explosion of 25 gives DoughnutExploded; an
			// explosion of 0, no explosion element or no series gives Doughnut.
			var firstSer = this.Group.Ser.Count > 0 ? this.Group.Ser[0] : null;
			var explosion = firstSer != null ? firstSer.Explosion : null;
			bool isExploded = explosion != null && explosion.Val != 0;
			return isExploded ? Infragistics.Reveal.Documents.Excel.Charts.ChartType.DoughnutExploded : Infragistics.Reveal.Documents.Excel.Charts.ChartType.Doughnut;
		}
		Infragistics.Reveal.Documents.Excel.Charts.SeriesType IChart.SeriesType { get { return Infragistics.Reveal.Documents.Excel.Charts.SeriesType.Pie; } }
		ST_Shape? IChart.ST_Shape { get { return null; } }
		List<ISeries> IChart.GetSeries() { return DMLChartUtils.ToISeriesList(this.Group.Ser); }

		/// <summary>
		/// The byte hole size widens to int, for example 50 stays 50; no hole-size element gives
		/// null.
		/// </summary>
		int? IChart.GetHoleSize() { if (this.HoleSize != null) { return this.HoleSize.Val; } else { return null; } }
		int? IChart.GetFirstSliceAngle() { if (this.FirstSliceAng != null) { return this.FirstSliceAng.Val; } else { return null; } }
		CT_ChartLines IChart.GetSerLines() { return null; }
		int? IChart.GetOverlap() {  return null; }
		bool? IChart.GetVaryColors() { if (this.Group.VaryColors == null) return null; return (bool)this.Group.VaryColors; }

		void IChart.GetGap(out CT_GapAmount depth, out CT_GapAmount width) { depth = null; width = null; }
		/// <summary>
		/// Returns null rather than an empty list, so callers see no axis ids for this chart.
		/// </summary>
		List<CT_UnsignedInt> IChart.AxisIds { get { return null; } }
		#endregion
	} //CT_DoughnutChart
} //Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
