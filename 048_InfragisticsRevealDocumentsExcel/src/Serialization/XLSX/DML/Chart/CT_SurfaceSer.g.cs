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
    #region CT_SurfaceSer
    internal class CT_SurfaceSer : ISupportSetProperty, ISeries
    {
        /// <remarks/>
        public CT_AxDataSource Cat { get; set; }

        /// <remarks/>
        public CT_NumDataSource Val { get; set; }

        /// <remarks/>
        public List<CT_Extension> ExtLst { get; set; }

        private EG_SerShared _group;

        /// <remarks/>
        public EG_SerShared Group {
          get {
            if (this._group == null) {
              this._group = new EG_SerShared();
            }
            return this._group;
          }
        }

        #region ISupportSetProperty Members
        /// <remarks/>
        public void SetProperty(ElementPropertyIds propId, object value) {
            switch (propId) {
                case ElementPropertyIds.cat:
                    this.Cat = value as CT_AxDataSource;
                    break;
                case ElementPropertyIds.val:
                    this.Val = value as CT_NumDataSource;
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

        internal IChart ParentChart { get; set; }

        #region ISeries members

        IChart ISeries.Chart { get { return this.ParentChart; } }

        SeriesType ISeries.SeriesType
        {
            get { return SeriesType.Surface; }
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
            get { return null; }
        }

        bool ISeries.InvertIfNegativeValue
        {
            get { return false; }
        }

        CT_NumDataSource ISeries.CT_NumDataSource { get { return this.Val; } }

        CT_AxDataSource ISeries.CT_AxDataSource { get { return this.Cat; } }

        CT_Marker_Chart ISeries.CT_Marker { get { return null; } }

        CT_PictureOptions ISeries.CT_PictureOptions { get { return null; } }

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
            get { return (int)this.Group.Idx.Val; }
        }

        List<CT_Trendline> ISeries.GetTrendlines()
        {
            return null;
        }

        CT_DLbls ISeries.GetDLbls(out CT_Extension_DataLabelsRange dataLabelsRangeExtension)
        {
            dataLabelsRangeExtension = null;
            return null;
        }

        List<CT_DPt> ISeries.GetDataPoints()
        {
            return null;
        }

        /// <summary>
        /// See <see cref="ISeries"/>.
        /// </summary>
        bool ISeries.IsExplicitlyNoFill
        {
            get { return this.Group.IsExplicitlyNoFill(); }
        }

        /// <summary>
        /// See <see cref="ISeries"/>.
        /// </summary>
        bool ISeries.IsBubble3D
        {
            get { return false; }
        }

        /// <summary>
        /// See <see cref="ISeries"/>.
        /// </summary>
        ChartType ISeries.GetSeriesChartType(ChartType parentChartType, SeriesType seriesType)
        {
            if (parentChartType == ChartType.Combo)
            {
                return this.ParentChart.GetChartType(null, this);
            }
            else if (WorksheetChart.HasSpecialSeriesType(parentChartType)) 
            {
                return WorksheetChart.ToChartType(seriesType);
            }
            return parentChartType;
        }
        #endregion
    }
    #endregion
}
