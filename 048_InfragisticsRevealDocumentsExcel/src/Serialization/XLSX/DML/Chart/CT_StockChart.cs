/*
 * Holds a stock chart element's parsed contents: its line series, data labels, drop and high-low
 * lines, up/down bars, axis ids and extensions. It reports them through IChart. Unlike the other
 * chart groups, it keeps its series itself rather than in a shared group, and SetProperty has no
 * fallback for unknown ids. GetChartType tells the four stock variants apart by counting the line
 * series. It counts one more when the plot area also holds a bar chart that has a first series.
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
	internal class CT_StockChart : ISupportSetProperty, IChart
	{
		private System.Collections.Generic.List<CT_LineSer>  serField;
		
		private CT_DLbls  dLblsField;
		
		private CT_ChartLines  dropLinesField;
		
		private CT_ChartLines  hiLowLinesField;
		
		private CT_UpDownBars  upDownBarsField;
		
		private System.Collections.Generic.List<CT_UnsignedInt>  axIdField;
		
		private System.Collections.Generic.List<CT_Extension>  extLstField;

	    public CT_StockChart()
	    {
	        // Both lists are created here because SetProperty appends to Ser and AxId without a
	        // null check, so they must stay non-null.
	        this.serField = new System.Collections.Generic.List<CT_LineSer>();
	        this.axIdField = new System.Collections.Generic.List<CT_UnsignedInt>();
	    }
	    
		public System.Collections.Generic.List<CT_LineSer> Ser
		{
			get
			{
				return this.serField;
			}
			set
			{
				this.serField = value;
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
		
		public CT_ChartLines DropLines
		{
			get
			{
				return this.dropLinesField;
			}
			set
			{
				this.dropLinesField = value;
			}
		}
		
		public CT_ChartLines HiLowLines
		{
			get
			{
				return this.hiLowLinesField;
			}
			set
			{
				this.hiLowLinesField = value;
			}
		}
		
		public CT_UpDownBars UpDownBars
		{
			get
			{
				return this.upDownBarsField;
			}
			set
			{
				this.upDownBarsField = value;
			}
		}
		
		public System.Collections.Generic.List<CT_UnsignedInt> AxId
		{
			get
			{
				return this.axIdField;
			}
			set
			{
				this.axIdField = value;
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

        public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, object value)
        {
            // Ser and AxId accumulate in document order, while the other ids replace the stored
            // value. Any id not listed here is ignored.
            switch (propId)
            {
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Ser:
                    this.Ser.Add(value as CT_LineSer);
                    break;

                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.DLbls:
                    this.DLbls = value as CT_DLbls;
                    break;

                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.DropLines:
                    this.DropLines = value as CT_ChartLines;
                    break;

                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.HiLowLines:
                    this.HiLowLines = value as CT_ChartLines;
                    break;

                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.UpDownBars:
                    this.UpDownBars = value as CT_UpDownBars;
                    break;

                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.AxId:
                    this.AxId.Add(value as CT_UnsignedInt);
                    break;

                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.ExtLst:
                    this.ExtLst = value as CT_ExtensionList;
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

        #region IChart Members

        Infragistics.Reveal.Documents.Excel.Charts.ChartType IChart.GetChartType(CT_ChartSpace chartSpace, ISeries ser)
        {
            // Starts from the number of line series held by this chart.
            int i = this.Ser.Count;

            // The bar chart is looked up only when a chart space is passed; its Chart and PlotArea
            // are read directly.
            CT_BarChart barChart = chartSpace != null ? chartSpace.Chart.PlotArea.BarChart : null;
            if (barChart != null)
            {
                // Only the bar chart's first series is checked, so the bar chart adds at most one
                // to the count.
                CT_BarSer barSer = barChart.Group.Ser.Count > 0 ? barChart.Group.Ser[0] : null;
                if (barSer != null)
                    i++;

                // With a bar chart, 3 line series plus a bar series give 4 and StockVHLC. 4 line
                // series plus one give 5 and StockVOHLC, as does any total other than 4.
                if (i != 4)
                    return Infragistics.Reveal.Documents.Excel.Charts.ChartType.StockVOHLC;
                else
                    return Infragistics.Reveal.Documents.Excel.Charts.ChartType.StockVHLC;
            }

            // Without a bar chart, exactly 3 series gives StockHLC. Any other count, such as 4 or
            // even 2, gives StockOHLC.
            if (i != 3)
                return Infragistics.Reveal.Documents.Excel.Charts.ChartType.StockOHLC;
            else
                return Infragistics.Reveal.Documents.Excel.Charts.ChartType.StockHLC;
        }

        Infragistics.Reveal.Documents.Excel.Charts.SeriesType IChart.SeriesType
        {
            get { return Infragistics.Reveal.Documents.Excel.Charts.SeriesType.Line; }
        }

        ST_Shape? IChart.ST_Shape
        {
            get
            {
                return null;
            }
        }

        List<ISeries> IChart.GetSeries()
        {
            // Series come from this chart's own list rather than from a shared group.
            return DMLChartUtils.ToISeriesList(this.Ser);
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
            return null;
        }

        int? IChart.GetOverlap()
        {
            return null;
        }

        bool? IChart.GetVaryColors()
        {
            // Stock charts report no vary-colors setting; the gap and overlap members below
            // likewise return null.
            return null;
        }

        void IChart.GetGap(out CT_GapAmount depth, out CT_GapAmount width)
        {
            depth = null;
            width = null;
        }

        List<CT_UnsignedInt> IChart.AxisIds
        {
            get { return this.AxId; }
        }

        #endregion


	}
}
