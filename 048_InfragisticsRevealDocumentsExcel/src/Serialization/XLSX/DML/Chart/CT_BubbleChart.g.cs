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
    #region CT_BubbleChart
    internal class CT_BubbleChart : ISupportSetProperty, IChart
    {
        /// <remarks/>
        public CT_Boolean VaryColors { get; set; }

        /// <remarks/>
        public List<CT_BubbleSer> Ser { get; set; }

        /// <remarks/>
        public CT_DLbls DLbls { get; set; }

        /// <remarks/>
        public CT_Boolean Bubble3D { get; set; }

        /// <remarks/>
        public CT_BubbleScale BubbleScale { get; set; }

        /// <remarks/>
        public CT_Boolean ShowNegBubbles { get; set; }

        /// <remarks/>
        public CT_SizeRepresents SizeRepresents { get; set; }

        /// <remarks/>
        public List<CT_UnsignedInt> AxId { get; set; }

        /// <remarks/>
        public List<CT_Extension> ExtLst { get; set; }

        #region ISupportSetProperty Members
        /// <remarks/>
        public void SetProperty(ElementPropertyIds propId, object value) {
            switch (propId) {
                case ElementPropertyIds.varyColors:
                    this.VaryColors = value as CT_Boolean;
                    break;
                case ElementPropertyIds.ser:
                    if (this.Ser == null)
                        this.Ser = new List<CT_BubbleSer>();
                    this.Ser.Add(value as CT_BubbleSer);
                    break;
                case ElementPropertyIds.dLbls:
                    this.DLbls = value as CT_DLbls;
                    break;
                case ElementPropertyIds.bubble3D:
                    this.Bubble3D = value as CT_Boolean;
                    break;
                case ElementPropertyIds.bubbleScale:
                    this.BubbleScale = value as CT_BubbleScale;
                    break;
                case ElementPropertyIds.showNegBubbles:
                    this.ShowNegBubbles = value as CT_Boolean;
                    break;
                case ElementPropertyIds.sizeRepresents:
                    this.SizeRepresents = value as CT_SizeRepresents;
                    break;
                case ElementPropertyIds.axId:
                    if (this.AxId == null)
                        this.AxId = new List<CT_UnsignedInt>();
                    this.AxId.Add(value as CT_UnsignedInt);
                    break;
                case ElementPropertyIds.extLst:
                    this.ExtLst = value as CT_ExtensionList;
                    break;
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
            bool bubble3DDisplayed = (Bubble3D == null) ? false : Bubble3D.ValResolved;

            return
                bubble3DDisplayed == false ? ChartType.Bubble :
                ChartType.Bubble3DEffect;
        }

        SeriesType IChart.SeriesType
        {
            get { return SeriesType.Bubble; }
        }

        ST_Shape? IChart.ST_Shape
        {
            get { return null; }
        }

        List<ISeries> IChart.GetSeries()
        {
            return this.Ser.ToISeriesList<CT_BubbleSer>();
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
            return this.VaryColors != null ? (bool?)(bool)this.VaryColors : null;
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
    }

    #endregion
}
