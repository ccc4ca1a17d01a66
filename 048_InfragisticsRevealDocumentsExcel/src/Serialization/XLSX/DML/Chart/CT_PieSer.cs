/*
 * Holds one parsed pie series and exposes it through ISeries to the chart loader. SetProperty
 * stores explosion, data points, data labels, category and value sources and extensions. It
 * forwards other ids known to the shared series group to the lazily created Group, which also
 * supplies the index and fill state. The ISeries members mostly return these stored values.
 * Markers, error bars, trendlines, bubble sizes, picture options and smoothing come back as null,
 * and inversion and 3-D bubbles as false.
 */
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.Excel.Charts;
using Debug = Infragistics.Reveal.Documents.Core.Debug;
using Infragistics.Reveal.Documents.Excel.WorkbookModel;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	internal class CT_PieSer : ISupportSetProperty, ISeries
	{
		# region Properties

		

			











		public CT_UnsignedInt Explosion { get; set; }

		

			











		public List<CT_DPt> DPt { get; set; }








		public CT_DLbls DLbls { get; set; }








		public CT_AxDataSource Cat { get; set; }








		public CT_NumDataSource Val { get; set; }

		

			
			



		public List<CT_Extension> ExtLst { get; set; }






		private EG_SerShared _group;
		public EG_SerShared Group
		{
			get { return _group ?? (this._group = new EG_SerShared()); }
		}



		#endregion

		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.explosion:
					this.Explosion = value as CT_UnsignedInt;
					break;
				case ElementPropertyIds.dPt:
					// DPt has no initializer here, so the list is created when the first data
					// point arrives.
					if (this.DPt == null)
						this.DPt = new List<CT_DPt>();
					// Each dPt element appends one entry in reading order; GetDataPoints returns
					// this list, or null if none were read.
					this.DPt.Add(value as CT_DPt);
					break;
				case ElementPropertyIds.dLbls:
					this.DLbls = value as CT_DLbls;
					break;
				case ElementPropertyIds.cat:
					this.Cat = value as CT_AxDataSource;
					break;
				case ElementPropertyIds.val:
					this.Val = value as CT_NumDataSource;
					break;
				case ElementPropertyIds.extLst:
					// SetProperty stores a CT_ExtensionList here, which is the type that GetDLbls
					// casts ExtLst back to.
					this.ExtLst = value as CT_ExtensionList;
					break;
				default:
					if (this.Group.HasProperty(propId))
						this.Group.SetProperty(propId, value);
					break;
			}
		}

		// to make debugging easier add a ToString override
		public override string ToString()
		{
			var type = this.GetType();
			return type != null ? type.Name : base.ToString();
		}
		#region ISeries Members

		/// <summary>
		/// Has no value until something assigns it; the Combo branch of GetSeriesChartType
		/// dereferences it.
		/// </summary>
		internal IChart ParentChart { get; set; }
		IChart ISeries.Chart
		{
			get { return this.ParentChart; }
		}

		SeriesType ISeries.SeriesType
		{
			get { return SeriesType.Pie; }
		}

		EG_SerShared ISeries.SharedProps
		{
			get { return this.Group; }
		}

		SeriesValues ISeries.GetBubbleSizes(
					Sheet sheet,
					WorkbookLoadManagerExcel2007 loadManager)
		{
			return null;
		}

		CT_ErrBars ISeries.CT_ErrBars
		{
			get { return null; }
		}

		bool ISeries.InvertIfNegativeValue
		{
			get { return false; }
		}

		CT_NumDataSource ISeries.CT_NumDataSource
		{
			get { return this.Val; }
		}

		CT_AxDataSource ISeries.CT_AxDataSource
		{
			get { return this.Cat; }
		}

		CT_Marker_Chart ISeries.CT_Marker
		{
			get { return null; }
		}

		CT_PictureOptions ISeries.CT_PictureOptions
		{
			get { return null; }
		}

		CT_UnsignedInt ISeries.GetExplosion()
		{
			return this.Explosion;
		}

		CT_Boolean ISeries.GetSmooth()
		{
			return null;
		}

		Int32 ISeries.Index
		{
			get { return (int)this.Group.Idx.Val; }
		}

		List<CT_Trendline> ISeries.GetTrendlines()
		{
			return null;
		}

		CT_DLbls ISeries.GetDLbls(out CT_Extension_DataLabelsRange dataLabelsRangeExtension)
		{
			// The data labels range extension is looked up in ExtLst on each call and returned
			// through the out parameter alongside the stored labels.
			dataLabelsRangeExtension = CT_Extension_DataLabelsRange.GetDataLabelsRangeExtension((CT_ExtensionList)this.ExtLst);
			return this.DLbls;
		}

		List<CT_DPt> ISeries.GetDataPoints()
		{
			return this.DPt;
		}

		bool ISeries.IsExplicitlyNoFill
		{
			get { return this.Group.IsExplicitlyNoFill(); }
		}

		bool ISeries.IsBubble3D
		{
			get { return false; }
		}

		/// <summary>
		/// For a Combo parent, the series asks its own parent chart and passes no chart space. For
		/// parent types that HasSpecialSeriesType reports, the type comes from seriesType.
		/// Otherwise the parent's type is used as is.
		/// </summary>
		ChartType ISeries.GetSeriesChartType(ChartType parentChartType, SeriesType seriesType)
		{
			if (parentChartType == ChartType.Combo)
				return this.ParentChart.GetChartType(null, this);

			if (WorksheetChart.HasSpecialSeriesType(parentChartType))
				return WorksheetChart.ToChartType(seriesType);

			return parentChartType;
		}

		#endregion
	}

}
