/*
 * Holds one bar series read from a chart part and presents it through ISeries. SetProperty fills
 * the series' own elements from values passed by property id. These are invert-if-negative,
 * picture options, data points, data labels, trendlines, error bars, categories, values, shape and
 * extensions. Ids it doesn't handle go to the shared series group, which supplies the index and
 * fill. The owning chart must be assigned to ParentChart, because combo charts ask that chart for
 * the series' type.
 */
using System;
using System.Collections.Generic;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart {
	using CT_Boolean=Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Boolean;

	class CT_BarSer : Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty, ISeries {
		#region Fields
		private CT_Boolean invertIfNegativeField;
		private CT_PictureOptions pictureOptionsField;
		private System.Collections.Generic.List<CT_DPt> dPtField;
		private CT_DLbls dLblsField;
		private System.Collections.Generic.List<CT_Trendline> trendlineField;
		private CT_ErrBars errBarsField;
		private CT_AxDataSource catField;
		private CT_NumDataSource valField;
		private CT_Shape_Chart shapeField;
		private System.Collections.Generic.List<CT_Extension> extLstField;
		/// <summary>
		/// Index, fill and other properties common to all series types. The Group getter creates
		/// this object on first use, so Group never returns null.
		/// </summary>
		private EG_SerShared _group;
		public CT_BarSer() {

		}
		#endregion
		#region Properties
		public CT_Boolean InvertIfNegative {
			get {
				return this.invertIfNegativeField;
			}
			set {
				this.invertIfNegativeField = value;
			}
		}
		public CT_PictureOptions PictureOptions {
			get {
				return this.pictureOptionsField;
			}
			set {
				this.pictureOptionsField = value;
			}
		}
		public System.Collections.Generic.List<CT_DPt> DPt {
			get {
				return this.dPtField;
			}
			set {
				this.dPtField = value;
			}
		}
		public CT_DLbls DLbls {
			get {
				return this.dLblsField;
			}
			set {
				this.dLblsField = value;
			}
		}
		public System.Collections.Generic.List<CT_Trendline> Trendline {
			get {
				return this.trendlineField;
			}
			set {
				this.trendlineField = value;
			}
		}
		public CT_ErrBars ErrBars {
			get {
				return this.errBarsField;
			}
			set {
				this.errBarsField = value;
			}
		}
		public CT_AxDataSource Cat {
			get {
				return this.catField;
			}
			set {
				this.catField = value;
			}
		}
		public CT_NumDataSource Val {
			get {
				return this.valField;
			}
			set {
				this.valField = value;
			}
		}
		public CT_Shape_Chart Shape {
			get {
				return this.shapeField;
			}
			set {
				this.shapeField = value;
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
		public EG_SerShared Group {
			get {
				if (this._group == null) {
					this._group = new EG_SerShared();
				}
				return this._group;
			}
		}
		#endregion
		#region Methods
		/// <summary>
		/// Single-valued ids replace the earlier value; data points and trendlines append, so
		/// repeated elements keep their reading order.
		/// </summary>
		public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, Object value) {
			switch (propId) {
				case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Chart_InvertIfNegative:
					// The as casts mean a value of the wrong type is stored as null rather than
					// raising an error.
					this.InvertIfNegative = value as CT_Boolean;
					break;
				case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Chart_PictureOptions:
					this.PictureOptions = value as CT_PictureOptions;
					break;
				case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Chart__DPt:
					// The DPt and Trendline lists are created here when the first item of each
					// is read.
					if (this.DPt == null) this.DPt = new System.Collections.Generic.List<CT_DPt>();
					this.DPt.Add(value as CT_DPt);
					break;
				case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Chart_DLbls_bubble3dseries_focus:
					this.DLbls = value as CT_DLbls;
					break;
				case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Chart__Trendline:
					if (this.Trendline == null) this.Trendline = new System.Collections.Generic.List<CT_Trendline>();
					this.Trendline.Add(value as CT_Trendline);
					break;
				case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Chart_ErrBars_bubble3dseries_focus:
					this.ErrBars = value as CT_ErrBars;
					break;
				case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Chart_Cat:
					this.Cat = value as CT_AxDataSource;
					break;
				case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Chart_Val:
					this.Val = value as CT_NumDataSource;
					break;
				case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Chart_Shape_Chart:
					this.Shape = value as CT_Shape_Chart;
					break;
				case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Chart_ExtLst_barpie:
					// The value is taken as a CT_ExtensionList and kept as the plain extension
					// list that GetDLbls later casts back.
					this.ExtLst = (System.Collections.Generic.List<CT_Extension>)(value as CT_ExtensionList);
					break;
				default:
					// Remaining ids reach the group only when it claims them; the rest are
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
		/// The chart this series belongs to. GetSeriesChartType dereferences it for combo charts,
		/// so it has to be set before that call.
		/// </summary>
		internal IChart ParentChart { get; set; }
		IChart ISeries.Chart { get { return ParentChart; } }
		Infragistics.Reveal.Documents.Excel.Charts.SeriesType ISeries.SeriesType { get { return Infragistics.Reveal.Documents.Excel.Charts.SeriesType.Bar; } }
		EG_SerShared ISeries.SharedProps { get { return Group; } }
		Infragistics.Reveal.Documents.Excel.Charts.SeriesValues ISeries.GetBubbleSizes(Sheet sheet, WorkbookLoadManagerExcel2007 loadManager) { return null; }
		CT_ErrBars ISeries.CT_ErrBars {
			get {
				// Returns the error bars as read, or null when none were.
				if (this.ErrBars == null) return null; return this.ErrBars;
			}
		}
		/// <summary>
		/// False when no invertIfNegative element was read; otherwise the element's resolved value
		/// decides.
		/// </summary>
		bool ISeries.InvertIfNegativeValue { get { return this.InvertIfNegative != null && this.InvertIfNegative.ValResolved; } }
		CT_NumDataSource ISeries.CT_NumDataSource { get { return Val; } }
		CT_AxDataSource ISeries.CT_AxDataSource { get { return Cat; } }
		CT_Marker_Chart ISeries.CT_Marker { get { return null; } }
		CT_PictureOptions ISeries.CT_PictureOptions { get { return PictureOptions; } }
		CT_UnsignedInt ISeries.GetExplosion() { return null; }
		CT_Boolean ISeries.GetSmooth() { return null; }
		/// <summary>
		/// Reads the index from the group's idx element, so the group must have received one before
		/// this is used.
		/// </summary>
		int ISeries.Index { get { return (int)this.Group.Idx.Val; } }
		List<CT_Trendline> ISeries.GetTrendlines() { return Trendline; }
		CT_DLbls ISeries.GetDLbls(out CT_Extension_DataLabelsRange dataLabelsRangeExtension) {
			// Looks for a data-labels range extension in this series' extension list and returns
			// the data labels, which may be null, alongside it.
			dataLabelsRangeExtension = CT_Extension_DataLabelsRange.GetDataLabelsRangeExtension((CT_ExtensionList)this.ExtLst);
			return this.DLbls;
		}
		/// <summary>
		/// Null, not empty, until the first data point has been read.
		/// </summary>
		List<CT_DPt> ISeries.GetDataPoints() { return DPt; }
		bool ISeries.IsExplicitlyNoFill {
			get {
				return DMLChartUtils.IsExplicitlyNoFill(this.Group);
			}
		}
		bool ISeries.IsBubble3D { get { return false; } }
		Infragistics.Reveal.Documents.Excel.Charts.ChartType ISeries.GetSeriesChartType(Infragistics.Reveal.Documents.Excel.Charts.ChartType parentChartType, Infragistics.Reveal.Documents.Excel.Charts.SeriesType seriesType) {
			// In a combo chart each series takes its type from its own chart. The null chart space
			// means a parent bar chart skips its stock-chart check and maps grouping and direction
			// only.
			if (parentChartType == Infragistics.Reveal.Documents.Excel.Charts.ChartType.Combo) {
				return (this.ParentChart.GetChartType(null, this));
			}
			else if (WorksheetChart.HasSpecialSeriesType(parentChartType)) {
				return (WorksheetChart.ToChartType(seriesType));
			}
			else {
				// In every other case the series simply shares the parent chart's type.
				return parentChartType;
			}
		}
		#endregion
	} //CT_BarSer
} //Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
