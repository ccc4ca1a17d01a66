/*
 * Holds a parsed pie-of-pie or bar-of-pie chart element and answers IChart queries about it.
 * SetProperty receives child values by id. It stores type, gap width, split settings, second pie
 * size, series lines and extensions here, and forwards any other id the shared pie group knows to
 * the lazily created Group. GetChartType reads only the stored type. The remaining members return
 * stored values, or null for hole size, slice angle, overlap, gap depth and axis ids.
 */
using System;
using System.Linq;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.Excel.Charts;
using Debug = Infragistics.Reveal.Documents.Core.Debug;
using Infragistics.Reveal.Documents.Excel.WorkbookModel;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{


	





	internal class CT_OfPieChart : ISupportSetProperty, IChart
	{
		# region Properties

		

			











		public CT_OfPieType OfPieType { get; set; }








		public CT_GapAmount GapWidth { get; set; }








		public CT_SplitType SplitType { get; set; }








		public CT_Double SplitPos { get; set; }

		

			












		public List<CT_UnsignedInt> CustSplit { get; set; }








		public CT_SecondPieSize SecondPieSize { get; set; }

		

			












		public List<CT_ChartLines> SerLines { get; set; }

		

			












		public List<CT_Extension> ExtLst { get; set; }






		private EG_PieChartShared _group;
		public EG_PieChartShared Group
		{
			// Created on first access, so default-case forwarding in SetProperty always has a
			// target.
			get { return _group ?? (this._group = new EG_PieChartShared()); }
		}



		#endregion

		// to make debugging easier add a ToString override
		public override string ToString()
		{
			var type = this.GetType();
			return type != null ? type.Name : base.ToString();
		}
		void ISupportSetProperty.SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.ofPieType:
					this.OfPieType = value as CT_OfPieType;
					break;
				case ElementPropertyIds.gapWidth:
					this.GapWidth = value as CT_GapAmount;
					break;
				case ElementPropertyIds.splitType:
					this.SplitType = value as CT_SplitType;
					break;
				case ElementPropertyIds.splitPos:
					this.SplitPos = value as CT_Double;
					break;
				case ElementPropertyIds.custSplit:

					// The points of every custSplit element are appended to one flat list, so two
					// such elements that each list two points leave four entries.
					CT_CustSplit cs = value as CT_CustSplit;
					if (this.CustSplit == null)
						this.CustSplit = new List<CT_UnsignedInt>();

					foreach (CT_UnsignedInt uint32 in cs.SecondPiePt)
						CustSplit.Add(uint32);
					break;
				case ElementPropertyIds.secondPieSize:
					this.SecondPieSize = value as CT_SecondPieSize;
					break;
				case ElementPropertyIds.serLines:
					// SerLines has no initializer here, so the list is created when the first
					// series line arrives.
					if (this.SerLines == null)
						this.SerLines = new List<CT_ChartLines>();
					this.SerLines.Add(value as CT_ChartLines);
					break;
				case ElementPropertyIds.extLst:
					this.ExtLst = value as CT_ExtensionList;
					break;
				default:
					// Ids that the shared group does not report through HasProperty are dropped
					// without error.
					if (this.Group.HasProperty(propId))
						this.Group.SetProperty(propId, value);
					break;
			}
		}

		#region IChart Members

		ChartType IChart.GetChartType(CT_ChartSpace chartSpace, ISeries ser)
		{
			// A missing ofPieType element counts as pie, so such a chart reports PieOfPie.
			var tp = this.OfPieType == null ? ST_OfPieType.pie : this.OfPieType.Val;

			if (tp == ST_OfPieType.bar)
				return ChartType.BarOfPie;

			Debug.Assert(tp == ST_OfPieType.pie);
			return ChartType.PieOfPie;
		}
		SeriesType IChart.SeriesType { get { return SeriesType.Pie; } }
		ST_Shape? IChart.ST_Shape { get { return null; } }
		List<ISeries> IChart.GetSeries()
		{
			return this.Group.Ser.ToISeriesList();
		}

		int? IChart.GetHoleSize()
		{
			return null;
		}

		int? IChart.GetFirstSliceAngle()
		{
			return null;
		}

		CT_ChartLines IChart.GetSerLines()
		{
			// Only the first series lines entry is reported, and null when none were read.
			return this.SerLines == null || this.SerLines.Count <= 0 ? null: this.SerLines[0];
		}

		int? IChart.GetOverlap()
		{
			return null;
		}

		bool? IChart.GetVaryColors()
		{
			return this.Group.VaryColors == null ? (bool?)null : (bool)this.Group.VaryColors;
		}

		void IChart.GetGap(out CT_GapAmount depth, out CT_GapAmount width)
		{
			// Depth is always null for this chart; width is null when no gapWidth element was
			// read.
			depth = null;
			width = this.GapWidth;
		}

		List<CT_UnsignedInt> IChart.AxisIds
		{
			get { return null; }
		}
		#endregion
	}

}
