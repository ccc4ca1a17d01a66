/*
 * Models one area-chart series and answers the ISeries queries made about it. SetProperty replaces
 * single-valued parts such as cat, val and dLbls and appends the repeatable dPt, trendline and
 * errBars parts. It forwards any other id to a lazily built EG_SerShared group, which also
 * supplies the series index and the no-fill check. ParentChart links the series back to its chart
 * and has to be set before GetSeriesChartType is used under a combo chart. The ISeries members for
 * bubble sizes, markers, explosion and smoothing return null or false here.
 */
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Charts;
using Infragistics.Reveal.Documents.Core.Charts;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	// <summary>
	// Generated Code
	// </summary>
	internal class CT_AreaSer : ISupportSetProperty, ISeries
	{
		#region Fields

		private CT_PictureOptions pictureOptionsField;
		private List<CT_DPt> dPtField;
		private CT_DLbls dLblsField;
		private List<CT_Trendline> trendlineField;
		private List<CT_ErrBars> errBarsField;
		private CT_AxDataSource catField;
		private CT_NumDataSource valField;
		private List<CT_Extension> extLstField;

		#endregion // Fields

		#region Properties

		public CT_PictureOptions PictureOptions
		{
			get { return this.pictureOptionsField; }
			set { this.pictureOptionsField = value; }
		}

		public List<CT_DPt> DPt
		{
			get { return this.dPtField; }
			set { this.dPtField = value; }
		}

		public CT_DLbls DLbls
		{
			get { return this.dLblsField; }
			set { this.dLblsField = value; }
		}

		public List<CT_Trendline> Trendline
		{
			get { return this.trendlineField; }
			set { this.trendlineField = value; }
		}

		public List<CT_ErrBars> ErrBars
		{
			get { return this.errBarsField; }
			set { this.errBarsField = value; }
		}

		public CT_AxDataSource Cat
		{
			get { return this.catField; }
			set { this.catField = value; }
		}

		public CT_NumDataSource Val
		{
			get { return this.valField; }
			set { this.valField = value; }
		}

		public List<CT_Extension> ExtLst
		{
			get { return this.extLstField; }
			set { this.extLstField = value; }
		}

		#region Group accessor
		/// <summary>
		/// Built on first access, so SharedProps, Index and IsExplicitlyNoFill never see a null
		/// group, and any access allocates it.
		/// </summary>
		EG_SerShared _group = null;
		public EG_SerShared Group
		{
			get
			{
				if (_group == null)
					_group = new EG_SerShared();
				return _group;
			}
		}
		#endregion
		#endregion // Properties

		#region ISupportSetProperty
		public void SetProperty( ElementPropertyIds propId, object value )
		{
			switch ( propId )
			{
                // CT_AreaSer specific properties
				case ElementPropertyIds.pictureOptions:
					this.PictureOptions = value as CT_PictureOptions;
					break;
				case ElementPropertyIds.dPt:
					// Repeated elements accumulate in arrival order. Each list stays null until
					// its first entry, and a wrong-typed value is appended as null because of the
					// as cast.
					if (this.DPt == null)
						this.DPt = new List<CT_DPt>();
					this.DPt.Add( value as CT_DPt );
					break;
				case ElementPropertyIds.dLbls:
					this.DLbls = value as CT_DLbls;
					break;
				case ElementPropertyIds.trendline:
					if (this.Trendline == null)
						this.Trendline = new List<CT_Trendline>();
					this.Trendline.Add( value as CT_Trendline );
					break;
				case ElementPropertyIds.errBars:
					if (this.ErrBars == null)
						this.ErrBars = new List<CT_ErrBars>();
					this.ErrBars.Add( value as CT_ErrBars );
					break;
				// Single-valued parts are overwritten by each later call for the same id; a value
				// of the wrong type becomes null and clears the part.
				case ElementPropertyIds.cat:
					this.Cat = value as CT_AxDataSource;
					break;
				case ElementPropertyIds.val:
					this.Val = value as CT_NumDataSource;
					break;
				case ElementPropertyIds.extLst:
					this.ExtLst = value as CT_ExtensionList;
					break;
				// Ids not listed above reach the group only if it reports having the property;
				// otherwise they are ignored without error.
				default:
					// Attempt to set it on the group.
					if (this.Group.HasProperty(propId))
						this.Group.SetProperty(propId, value);
					break;
			}
		}
		#endregion //ISupportSetProperty

		#region ToString
		public override string ToString()
		{
			Type itemType = this.GetType();

			if (itemType == null)
				return base.ToString();

			return itemType.Name;
		}
		#endregion // ToString

        #region ISeries

		/// <summary>
		/// Assigned from outside this class; both ISeries.Chart and the combo branch of
		/// GetSeriesChartType read it.
		/// </summary>
		internal IChart ParentChart { get; set; }

		IChart ISeries.Chart
		{
			get { return this.ParentChart; }
		}

		SeriesType ISeries.SeriesType
		{
			get { return SeriesType.Area; }
		}

		EG_SerShared ISeries.SharedProps
		{
			get { return this.Group; }
		}

		SeriesValues ISeries.GetBubbleSizes(Sheet sheet, WorkbookLoadManagerExcel2007 loadManager)
		{
			return null;
		}

		CT_ErrBars ISeries.CT_ErrBars
		{
			// Only the first error-bar entry is exposed; the result is null when the list is null
			// or empty.
			get { return this.ErrBars != null && this.ErrBars.Count > 0 ? this.ErrBars[0] : null; }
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
			get { return this.PictureOptions; }
		}

		CT_UnsignedInt ISeries.GetExplosion()
		{
			return null;
		}

		CT_Boolean ISeries.GetSmooth()
		{
			return null;
		}

		int ISeries.Index
		{
			// Requires the group's Idx to have been set before this is read; its Val is cast to
			// int.
			get { return (int)this.Group.Idx.Val; }
		}

		List<CT_Trendline> ISeries.GetTrendlines()
		{
			return this.Trendline;
		}

		CT_DLbls ISeries.GetDLbls(out CT_Extension_DataLabelsRange dataLabelsRangeExtension)
		{
			// Also extracts the data-labels-range extension from ExtLst, which is cast to
			// CT_ExtensionList, the type SetProperty stores there.
			dataLabelsRangeExtension = CT_Extension_DataLabelsRange.GetDataLabelsRangeExtension((CT_ExtensionList)this.ExtLst);

			return this.DLbls;
		}

		System.Collections.Generic.List<CT_DPt> ISeries.GetDataPoints()
		{
			return this.DPt;
		}

		bool ISeries.IsExplicitlyNoFill
		{
			// Delegates to DMLChartUtils using the shared group, where the series fill settings
			// live.
			get { return DMLChartUtils.IsExplicitlyNoFill(this.Group); }
		}

		bool ISeries.IsBubble3D
		{
			get { return false; }
		}

		ChartType ISeries.GetSeriesChartType(ChartType parentChartType, Excel.Charts.SeriesType seriesType)
		{
			// Under a combo chart the parent chart decides, so a CT_AreaChart parent with stacked
			// grouping yields AreaStacked. Otherwise a parent type that has special series types
			// maps seriesType on its own, and any other parent type is returned unchanged.
			if (parentChartType == ChartType.Combo)
				return this.ParentChart.GetChartType(null, this);

			if (WorksheetChart.HasSpecialSeriesType(parentChartType))
				return WorksheetChart.ToChartType(seriesType);

			return parentChartType;
		}
		#endregion // ISeries
	}
}
