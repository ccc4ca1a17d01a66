/*
 * Holds a 3-D pie chart's settings read from a chart part and presents them through IChart.
 * SetProperty keeps only the extension list itself and passes every other id to the shared
 * pie-chart group, which owns the series and vary-colors. GetChartType picks Pie3D or
 * Pie3DExploded from the first series' explosion. Hole size, slice angle, gap, overlap, series
 * lines and axis ids are all reported as null.
 */
using System;
using System.Collections.Generic;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart {
	class CT_Pie3DChart : Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty, IChart, IChart3D {
		#region Fields
		private System.Collections.Generic.List<CT_Extension> extLstField;
		private EG_PieChartShared _group;
		public CT_Pie3DChart() {
			
		}
		#endregion
		#region Properties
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
				// The value is taken as a CT_ExtensionList and stored as the chart's plain
				// extension list.
				case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Chart_ExtLst_barpie:
					this.ExtLst = (System.Collections.Generic.List<CT_Extension>)(value as CT_ExtensionList);
					break;
				default:
					// All other ids reach the group only when it claims them; unclaimed ids are
					// ignored.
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
		/// Only the first series decides the type: a non-zero explosion gives Pie3DExploded, while
		/// no series, no explosion or an explosion of 0 gives Pie3D.
		/// </summary>
		Infragistics.Reveal.Documents.Excel.Charts.ChartType IChart.GetChartType(CT_ChartSpace chartSpace, ISeries ser) {
			var firstSer = this.Group.Ser.Count > 0 ? this.Group.Ser[0] : null;
			var explosion = firstSer != null ? firstSer.Explosion : null;
			bool isExploded = explosion != null && explosion.Val != 0;
			return isExploded ? Infragistics.Reveal.Documents.Excel.Charts.ChartType.Pie3DExploded : Infragistics.Reveal.Documents.Excel.Charts.ChartType.Pie3D;
		}
		Infragistics.Reveal.Documents.Excel.Charts.SeriesType IChart.SeriesType { get { return Infragistics.Reveal.Documents.Excel.Charts.SeriesType.Pie; } }
		ST_Shape? IChart.ST_Shape { get { return null; } }
		List<ISeries> IChart.GetSeries() { return DMLChartUtils.ToISeriesList(this.Group.Ser); }

		void IChart.GetGap(out CT_GapAmount depth, out CT_GapAmount width) { depth = null; width = null; }
		int? IChart.GetHoleSize() { return null; }
		int? IChart.GetFirstSliceAngle() { return null; }
		CT_ChartLines IChart.GetSerLines() { return null; }
		int? IChart.GetOverlap() { return null; }
		bool? IChart.GetVaryColors() { if (this.Group.VaryColors == null) return null; return (bool)this.Group.VaryColors; }
		List<CT_UnsignedInt> IChart.AxisIds { get { return null; } }
		#endregion
	} //CT_Pie3DChart
} //Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
