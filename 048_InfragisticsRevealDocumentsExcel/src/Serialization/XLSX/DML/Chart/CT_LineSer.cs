/*
 * Holds one line-chart series as parsed from the document and exposes it through ISeries to
 * chart-building code. SetProperty receives child values from a loader. Single elements replace
 * what is stored, data points and trendlines are appended to lists created on first use, and other
 * ids go to the lazily created EG_SerShared when it accepts them. The ISeries members hand out
 * values, categories, markers, error bars, labels and the smooth flag, and give fixed answers for
 * features a line series lacks. They also work out this series' own chart type, asking ParentChart
 * when the parent is a combo chart.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using Infragistics.Reveal.Documents.Excel.Charts;
using ChartSeries = Infragistics.Reveal.Documents.Excel.Charts.Series;
using Infragistics.Reveal.Documents.OfficeOpenXml.Utilities;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.StyleFormat;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	internal class CT_LineSer : ISupportSetProperty, ISeries
	{
		private CT_Marker_Chart  markerField;
		
		private System.Collections.Generic.List<CT_DPt>  dPtField;
		
		private CT_DLbls  dLblsField;
		
		private System.Collections.Generic.List<CT_Trendline>  trendlineField;
		
		private CT_ErrBars  errBarsField;
		
		private CT_AxDataSource  catField;
		
		private CT_NumDataSource  valField;
		
		private CT_Boolean  smoothField;

		private System.Collections.Generic.List<CT_Extension> extLstField;
		
        /// <summary>
        /// Created on the first read of Group, so SharedProps and Index always receive a group
        /// object.
        /// </summary>
        private EG_SerShared _group;

	    public CT_LineSer()
	    {
	    }
	    
		public CT_Marker_Chart Marker
		{
			get
			{
				return this.markerField;
			}
			set
			{
				this.markerField = value;
			}
		}
		
		public System.Collections.Generic.List<CT_DPt> DPt
		{
			get
			{
				return this.dPtField;
			}
			set
			{
				this.dPtField = value;
			}
		}
		
		public CT_DLbls DLbls
		{
			get
			{
				return this.dLblsField;
			}
			set
			{
				this.dLblsField = value;
			}
		}
		
		public System.Collections.Generic.List<CT_Trendline> Trendline
		{
			get
			{
				return this.trendlineField;
			}
			set
			{
				this.trendlineField = value;
			}
		}
		
		public CT_ErrBars ErrBars
		{
			get
			{
				return this.errBarsField;
			}
			set
			{
				this.errBarsField = value;
			}
		}
		
		public CT_AxDataSource Cat
		{
			get
			{
				return this.catField;
			}
			set
			{
				this.catField = value;
			}
		}
		
		public CT_NumDataSource Val
		{
			get
			{
				return this.valField;
			}
			set
			{
				this.valField = value;
			}
		}
		
		public CT_Boolean Smooth
		{
			get
			{
				return this.smoothField;
			}
			set
			{
				this.smoothField = value;
			}
		}
		
		public System.Collections.Generic.List<CT_Extension> ExtLst
		{
			get
			{
				return this.extLstField;
			}
			set
			{
				this.extLstField = value;
			}
		}

        public EG_SerShared Group
        {
            get
            {
                if (_group == null)
                    _group = new EG_SerShared();

                return _group;
            }
        }

        public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                // Single-valued elements overwrite any earlier value. A value of the wrong type
                // becomes null through the as cast.
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Marker:
                    this.Marker = value as CT_Marker_Chart;
                    break;

                // Data points are collected in document order; the list stays null until the first
                // one arrives.
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.DPt:
                    if (this.DPt == null)
                        this.DPt = new System.Collections.Generic.List<CT_DPt>();
                    this.DPt.Add(value as CT_DPt);
                    break;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.DLbls:
                    this.DLbls = value as CT_DLbls;
                    break;

                // Trendlines accumulate the same way, in a list created on first use.
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Trendline:
                    if (this.Trendline == null)
                        this.Trendline = new System.Collections.Generic.List<CT_Trendline>();
                    this.Trendline.Add(value as CT_Trendline);
                    break;

                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.ErrBars:
                    this.ErrBars = value as CT_ErrBars;
                    break;

                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Cat:
                    this.Cat = value as CT_AxDataSource;
                    break;
                
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Val:
                    this.Val = value as CT_NumDataSource;
                    break;
                
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Smooth:
                    this.Smooth = value as CT_Boolean;
                    break;
                
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.ExtLst:
                    this.ExtLst = value as CT_ExtensionList;
                    break;

                // Remaining ids are stored in the shared series group only if it claims them;
                // otherwise they are ignored.
                default:
                    if (this.Group.HasProperty(propId))
                        this.Group.SetProperty(propId, value);
                    break;
            }
        }

        public override string ToString()
        {
            Type type = this.GetType();

            if (type == null)
                return base.ToString();

            return type.Name;
        }

        #region ISeries Members

        /// <summary>
        /// Not set in this class. GetSeriesChartType dereferences it in the combo case, so it has
        /// to be assigned before that case is reached.
        /// </summary>
        internal IChart ParentChart
        {
            get;
            set;
        }

        IChart ISeries.Chart
        {
            get { return this.ParentChart; }
        }

        SeriesType ISeries.SeriesType
        {
            get { return SeriesType.Line; }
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
            get { return this.Marker; }
        }

        CT_PictureOptions ISeries.CT_PictureOptions
        {
            get { return null; }
        }

        Infragistics.Reveal.Documents.Excel.Charts.SeriesValues ISeries.GetBubbleSizes(Sheet sheet, WorkbookLoadManagerExcel2007 loadManager)
        {
            return null;
        }

        EG_SerShared ISeries.SharedProps
        {
            get { return this.Group; }
        }

        CT_ErrBars ISeries.CT_ErrBars
        {
            get { return this.ErrBars == null ? null : this.ErrBars; }
        }

        bool ISeries.InvertIfNegativeValue
        {
            get { return false; }
        }

        CT_UnsignedInt ISeries.GetExplosion()
        {
            return null;
        }

        /// <summary>
        /// This is the series-level smooth flag, separate from the chart-level Smooth that
        /// CT_LineChart holds.
        /// </summary>
        CT_Boolean ISeries.GetSmooth()
        {
            return this.Smooth;
        }

        int ISeries.Index
        {
            // Reads the index straight from the shared group's Idx element, so that element must
            // be present; its value is cast to int.
            get { return (int)this.Group.Idx.Val; }
        }

        List<CT_Trendline> ISeries.GetTrendlines()
        {
            return this.Trendline;
        }

        CT_DLbls ISeries.GetDLbls(out CT_Extension_DataLabelsRange dataLabelsRangeExtension)
        {
            // The data-labels range extension is looked up in this series' extension list, passed
            // as a CT_ExtensionList. The labels themselves come from DLbls.
            dataLabelsRangeExtension = CT_Extension_DataLabelsRange.GetDataLabelsRangeExtension((CT_ExtensionList)this.ExtLst);
            return this.DLbls;
        }

        List<CT_DPt> ISeries.GetDataPoints()
        {
            return this.DPt;
        }

        bool ISeries.IsExplicitlyNoFill
        {
            // The no-fill test is delegated to DMLChartUtils, using the shared series group.
            get { return DMLChartUtils.IsExplicitlyNoFill(this.Group); }
        }

        bool ISeries.IsBubble3D
        {
            get { return false; }
        }

        Infragistics.Reveal.Documents.Excel.Charts.ChartType ISeries.GetSeriesChartType(Infragistics.Reveal.Documents.Excel.Charts.ChartType parentChartType, Infragistics.Reveal.Documents.Excel.Charts.SeriesType seriesType)
        {
            // In a combo chart, the series asks its parent chart for a type and passes itself as
            // the series argument. With a CT_LineChart parent, this lets the series' own marker
            // symbol switch between the marker and non-marker variants.
            if (parentChartType == Infragistics.Reveal.Documents.Excel.Charts.ChartType.Combo)
                return this.ParentChart.GetChartType(null, this);

            // Stock types pass through unchanged. Types flagged by HasSpecialSeriesType are
            // replaced by the type mapped from the seriesType argument. Every other parent type is
            // kept as is.
            if (WorksheetChart.IsStockChart(parentChartType))
                return parentChartType;
            if (WorksheetChart.HasSpecialSeriesType(parentChartType))
                return WorksheetChart.ToChartType(seriesType);
            return parentChartType;
        }

        #endregion
    }
}
