/*
 * Holds the parsed contents of a 3-D line chart element and exposes them through IChart.
 * SetProperty keeps gap depth, axis ids and the extension list here. Any other id is forwarded to
 * the lazily created EG_LineChartShared when that group accepts it, and the group supplies the
 * series and vary-colors flag. The chart type is fixed, so unlike the area and 2-D line charts,
 * neither grouping nor markers influence what IChart reports.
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
    internal class CT_Line3DChart : ISupportSetProperty, IChart, IChart3D
	{
		private CT_GapAmount  gapDepthField;

		private System.Collections.Generic.List<CT_UnsignedInt>  axIdField;
		
		private System.Collections.Generic.List<CT_Extension>  extLstField;
		
        /// <summary>
        /// Created on the first read of Group, so callers never see a null group.
        /// </summary>
        private EG_LineChartShared _group;


	    public CT_Line3DChart()
	    {
	    }
	    
		public CT_GapAmount GapDepth
		{
			get
			{
				return this.gapDepthField;
			}
			set
			{
				this.gapDepthField = value;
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

        public EG_LineChartShared Group
        {
            get
            {
                if (_group == null)
                    _group = new EG_LineChartShared();

                return _group;
            }
        }

        public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                // Single-valued ids overwrite the stored value, so the last occurrence wins. A
                // value of the wrong type becomes null through the as cast.
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.GapDepth :
                    this.GapDepth = value as CT_GapAmount;
                    break;

                // Axis ids accumulate in document order in a list that is created on first use.
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.AxId :
                    if (this.AxId == null)
                        this.AxId = new System.Collections.Generic.List<CT_UnsignedInt>();
                    this.AxId.Add(value as CT_UnsignedInt);
                    break;
                
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.ExtLst :
                    this.ExtLst = value as CT_ExtensionList;
                    break;

                // Ids the shared line group does not claim are silently ignored. Evaluating Group
                // still creates the group object.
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

        #region IChart Members

        Infragistics.Reveal.Documents.Excel.Charts.ChartType IChart.GetChartType(CT_ChartSpace chartSpace, ISeries ser)
        {
            // Always Line3D, whatever the grouping, markers or arguments.
            return Infragistics.Reveal.Documents.Excel.Charts.ChartType.Line3D;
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
            return DMLChartUtils.ToISeriesList(this.Group.Ser);
        }

        void IChart.GetGap(out CT_GapAmount depth, out CT_GapAmount width)
        {
            // Reports only the depth gap; width is always null for this chart.
            depth = this.GapDepth;
            width = null;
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
            // Null when the shared group has no VaryColors; otherwise its bool conversion.
            return this.Group.VaryColors == null ? (bool?)null : (bool)this.Group.VaryColors;
        }

        List<CT_UnsignedInt> IChart.AxisIds
        {
            get { return this.AxId; }
        }

        #endregion


	}
}
