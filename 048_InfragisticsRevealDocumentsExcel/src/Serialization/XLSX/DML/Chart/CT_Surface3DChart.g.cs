using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.Excel.Charts;
using Infragistics.Reveal.Documents.Excel.Drawings;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Utilities;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.Chart;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.Drawings;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.Drawings.DrawingML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.Utilities;
using Infragistics.Reveal.Documents.OfficeOpenXml.Drawings;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
    #region CT_Surface3DChart
    internal class CT_Surface3DChart : ISupportSetProperty, IChart, IChart3D
    {
        /// <remarks/>
        public List<CT_UnsignedInt> AxId { get; set; } = new List<CT_UnsignedInt>();

        /// <remarks/>
        public List<CT_Extension> ExtLst { get; set; }

        private EG_SurfaceChartShared _group;

        /// <remarks/>
        public EG_SurfaceChartShared Group
        {
            get
            {
                if (_group == null)
                {
                    _group = new EG_SurfaceChartShared();
                }
                return this._group;
            }
        }

        #region ISupportSetProperty Members
        /// <remarks/>
        public void SetProperty(ElementPropertyIds propId, object value) {
            switch (propId) {
                case ElementPropertyIds.axId:
                    this.AxId.Add(value as CT_UnsignedInt);
                    break;
                case ElementPropertyIds.extLst:
                    this.ExtLst = value as CT_ExtensionList;
                    break;
                default:
                    {
                        if (this.Group.HasProperty(propId))
                        {
                            this.Group.SetProperty(propId, value);
                        }
                        break;
                    }
            }
        }
        #endregion

        #region ToString Method
        /// <remarks/>
        public override string ToString() {
            Type op = this.GetType();

            return (op != null) ? op.Name : base.ToString();
        }
        #endregion

        ChartType IChart.GetChartType(CT_ChartSpace chartSpace, ISeries ser)
        {
            bool wireframeDisplayed = (this.Group.Wireframe == null) ? false : this.Group.Wireframe.ValResolved;

            return
                wireframeDisplayed == false ? ChartType.SurfaceTopView :
                ChartType.SurfaceTopViewWireframe;
        }

        SeriesType IChart.SeriesType
        {
            get { return SeriesType.Surface; }
        }

        ST_Shape? IChart.ST_Shape
        {
            get { return null; }
        }

        List<ISeries> IChart.GetSeries()
        {
            return this.Group.Ser.ToISeriesList<CT_SurfaceSer>();
        }

        void IChart.GetGap(out CT_GapAmount depth, out CT_GapAmount width)
        {
            depth = null;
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
            return null;
        }

        List<CT_UnsignedInt> IChart.AxisIds
        {
            get { return this.AxId; }
        }
    }

    #endregion
}
