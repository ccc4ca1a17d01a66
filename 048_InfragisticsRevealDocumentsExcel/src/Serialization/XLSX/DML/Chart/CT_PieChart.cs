/*
 * Holds a 2-D pie chart's settings read from a chart part and presents them through IChart.
 * SetProperty keeps the extension list and first-slice angle itself and passes other ids to the
 * shared pie-chart group, which owns the series and vary-colors. GetChartType picks Pie or
 * PieExploded from the first series' explosion. Hole size, gap, overlap, series lines and axis ids
 * are reported as null.
 */
using System;
using System.Collections.Generic;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart {
	class CT_PieChart : Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty, IChart {
		#region Fields
		private CT_FirstSliceAng firstSliceAngField;
		private System.Collections.Generic.List<CT_Extension> extLstField;
		private EG_PieChartShared _group;
		public CT_PieChart() {
			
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
				case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Chart_ExtLst_barpie:
					this.ExtLst = (System.Collections.Generic.List<CT_Extension>)(value as CT_ExtensionList);
					break;
				case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Chart_FirstSliceAng:
					this.FirstSliceAng = value as CT_FirstSliceAng;
					break;
				default:
					// Ids other than the two above reach the group only when it claims them;
					// unclaimed ids are dropped.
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
		/// <summary>
		/// Only the first series decides the type. An explosion of 10 gives PieExploded; no series,
		/// no explosion element or an explosion of 0 gives Pie.
		/// </summary>
		Infragistics.Reveal.Documents.Excel.Charts.ChartType IChart.GetChartType(CT_ChartSpace chartSpace, ISeries ser) {
			var firstSer = this.Group.Ser.Count > 0 ? this.Group.Ser[0] : null;
			var explosion = firstSer != null ? firstSer.Explosion : null;
			bool isExploded = explosion != null && explosion.Val != 0;
			return isExploded ? Infragistics.Reveal.Documents.Excel.Charts.ChartType.PieExploded : Infragistics.Reveal.Documents.Excel.Charts.ChartType.Pie;
		}
		Infragistics.Reveal.Documents.Excel.Charts.SeriesType IChart.SeriesType { get { return Infragistics.Reveal.Documents.Excel.Charts.SeriesType.Pie; } }

		ST_Shape? IChart.ST_Shape { get {  return null; } }
		List<ISeries> IChart.GetSeries() { return DMLChartUtils.ToISeriesList(this.Group.Ser); }

		int? IChart.GetHoleSize() { return null; }
		/// <summary>
		/// The unsigned angle widens to int, for example 90 stays 90; no first-slice-angle element
		/// gives null.
		/// </summary>
		int? IChart.GetFirstSliceAngle() {  if (this.FirstSliceAng != null) return this.FirstSliceAng.Val; else return null; }
		CT_ChartLines IChart.GetSerLines() { return null; }
		int? IChart.GetOverlap() { return null; }
		bool? IChart.GetVaryColors() { if (this.Group.VaryColors == null) return null; return (bool)this.Group.VaryColors; }

		void IChart.GetGap(out CT_GapAmount depth, out CT_GapAmount width) { depth = null; width = null; }
		List<CT_UnsignedInt> IChart.AxisIds { get { return null; } }
		#endregion
	} //CT_PieChart
} //Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
