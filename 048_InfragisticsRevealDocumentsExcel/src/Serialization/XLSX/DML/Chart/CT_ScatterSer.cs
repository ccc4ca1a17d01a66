/*
 * Holds one parsed scatter series and answers ISeries queries about it. A reader fills it with
 * SetProperty: single-valued children replace the stored value, data points, trendlines and error
 * bars are appended to lists created when needed, and unknown ids go to a lazily created shared
 * group when it accepts them. Through ISeries, YVal serves as the numeric source and XVal as the
 * axis source, and the marker and shared properties feed CT_ScatterChart.GetChartType. Unlike the
 * radar series, this one reports smoothing, trendlines and its first error bar, while explosion,
 * picture options and bubble sizes answer null.
 */
using System.Collections.Generic;
using System.Xml.Schema;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.Excel.Charts;
using System.Diagnostics.CodeAnalysis;
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
    internal class CT_ScatterSer : Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty,
        ISeries
    {
        #region Private Members

        /// <summary>
        /// Marker settings; their symbol decides between marker and no-marker scatter types in
        /// CT_ScatterChart.GetChartType.
        /// </summary>
        private CT_Marker_Chart markerField;

        /// <summary>
        /// The list fields are never created here; SetProperty creates DPt, Trendline and ErrBars
        /// when their first entry arrives, unless whoever builds this object assigned them already.
        /// </summary>
        private System.Collections.Generic.List<CT_DPt> dPtField;

        private CT_DLbls dLblsField;

        /// <summary>
        /// Trendlines in arrival order; ISeries.GetTrendlines returns this list itself, null when
        /// none was parsed.
        /// </summary>
        private System.Collections.Generic.List<CT_Trendline> trendlineField;

        /// <summary>
        /// Error bar elements in arrival order; ISeries.CT_ErrBars exposes only the first one.
        /// </summary>
        private System.Collections.Generic.List<CT_ErrBars> errBarsField;

        private CT_AxDataSource xValField;

        private CT_NumDataSource yValField;

        /// <summary>
        /// Smoothing flag as parsed, handed out unchanged by ISeries.GetSmooth; null when the
        /// element was absent.
        /// </summary>
        private CT_Boolean smoothField;

        private System.Collections.Generic.List<CT_Extension> extLstField;
        /// <summary>
        /// Shared series properties, created on first access through Group.
        /// </summary>
        private EG_SerShared _group;

        #endregion Private Members

        [SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")]
        public CT_ScatterSer()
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
            get { return this.dLblsField; }
            set { this.dLblsField = value; }
        }

        public System.Collections.Generic.List<CT_Trendline> Trendline
        {
            get { return this.trendlineField; }
            set { this.trendlineField = value; }
        }

        public System.Collections.Generic.List<CT_ErrBars> ErrBars
        {
            get { return this.errBarsField; }
            set { this.errBarsField = value; }
        }

        public CT_AxDataSource XVal
        {
            get { return this.xValField; }
            set { this.xValField = value; }
        }

        public CT_NumDataSource YVal
        {
            get { return this.yValField; }
            set { this.yValField = value; }
        }

        public CT_Boolean Smooth
        {
            get { return this.smoothField; }
            set { this.smoothField = value; }
        }

        public System.Collections.Generic.List<CT_Extension> ExtLst
        {
            get { return this.extLstField; }
            set { this.extLstField = value; }
        }
        /// <summary>
        /// Creates the shared group on first access, so this property never returns null;
        /// SetProperty's default branch and Index rely on that.
        /// </summary>
        public EG_SerShared Group
        {
            get
            {
                if (this._group == null)
                {
                    this._group = new EG_SerShared();
                }
                return this._group;
            }
        }
        /// <summary>
        /// Stores one parsed child by its property id; values converted with as are stored or
        /// appended as null when they have another type.
        /// </summary>
        public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Marker:
                    this.Marker = value as CT_Marker_Chart;
                    break;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.DPt:
                    if (this.DPt == null) this.DPt = new System.Collections.Generic.List<CT_DPt>();
                    this.DPt.Add(value as CT_DPt);
                    break;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.DLbls:
                    this.DLbls = value as CT_DLbls;
                    break;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Trendline:
                    if (this.Trendline == null) this.Trendline = new System.Collections.Generic.List<CT_Trendline>();
                    this.Trendline.Add(value as CT_Trendline);
                    break;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.ErrBars:
                    if (this.ErrBars == null) this.ErrBars = new System.Collections.Generic.List<CT_ErrBars>();
                    this.ErrBars.Add(value as CT_ErrBars);
                    break;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.XVal:
                    this.XVal = value as CT_AxDataSource;
                    break;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.YVal:
                    this.YVal = value as CT_NumDataSource;
                    break;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Smooth:
                    this.Smooth = value as CT_Boolean;
                    break;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.ExtLst:
                    this.ExtLst = (System.Collections.Generic.List<CT_Extension>)(value as CT_ExtensionList);
                    break;
                // Ids without their own case are offered to the shared group; an id it does not
                // accept is silently dropped.
                default:
                    if (this.Group.HasProperty(propId))
                    {
                        this.Group.SetProperty(propId, value);
                        break;
                    }
                    break;
            }
        }
        /// <summary>
        /// Returns the runtime type name.
        /// </summary>
        public override string ToString()
        {
            var t = this.GetType();
            if (t != null)
                return t.Name;
            return base.ToString();
        }

        #region ISeries Members

        /// <summary>
        /// Chart that owns this series; GetSeriesChartType calls into it for a Combo parent, so it
        /// must be set by then.
        /// </summary>
        internal IChart ParentChart { get; set; }

        IChart ISeries.Chart
        {
            get { return ParentChart; }
        }

        SeriesType ISeries.SeriesType
        {
            get { return SeriesType.Scatter; }
        }

        EG_SerShared ISeries.SharedProps
        {
            get { return this.Group; }
        }

        SeriesValues ISeries.GetBubbleSizes(Sheet sheet, WorkbookLoadManagerExcel2007 loadManager)
        {
            // only CT_BubbleSer has Bubble Sizes
            return (null);
        }

        CT_ErrBars ISeries.CT_ErrBars
        {
            // Returns null for a missing or empty list, otherwise only the first entry; any
            // further error bars are not exposed here.
            get { return ErrBars != null && ErrBars.Count > 0 ? ErrBars[0] : null; }
        }

        bool ISeries.InvertIfNegativeValue
        {
            // xy scatter series has no fill invert
            get { return false; }
        }

        /// <summary>
        /// Y values serve as the numeric source.
        /// </summary>
        CT_NumDataSource ISeries.CT_NumDataSource
        {
            get { return YVal; }
        }

        /// <summary>
        /// X values serve as the axis source.
        /// </summary>
        CT_AxDataSource ISeries.CT_AxDataSource
        {
            get { return XVal; }
        }

        CT_Marker_Chart ISeries.CT_Marker
        {
            get { return Marker; }
        }

        CT_PictureOptions ISeries.CT_PictureOptions
        {
            get { return null; }
        }

        CT_UnsignedInt ISeries.GetExplosion()
        {
            return null; // no explosion for xy scatter
        }

        CT_Boolean ISeries.GetSmooth()
        {
            return Smooth;
        }

        int ISeries.Index
        {
            // Reads the series index from the shared group and casts it to int; this dereferences
            // Idx, so the group must hold an index.
            get { return (int)Group.Idx.Val; }
        }

        List<CT_Trendline> ISeries.GetTrendlines()
        {
            return Trendline;
        }

        /// <summary>
        /// Looks for the data-labels range extension in ExtLst and returns it through the out
        /// parameter, alongside the series' own data labels.
        /// </summary>
        CT_DLbls ISeries.GetDLbls(out CT_Extension_DataLabelsRange dataLabelsRangeExtension)
        {
            dataLabelsRangeExtension = CT_Extension_DataLabelsRange.GetDataLabelsRangeExtension((CT_ExtensionList)ExtLst);
            return DLbls;
        }

        List<CT_DPt> ISeries.GetDataPoints()
        {
            return DPt;
        }

        bool ISeries.IsExplicitlyNoFill
        {
            get
            {
                return DMLChartUtils.IsExplicitlyNoFill(this.Group);
            }
        }

        bool ISeries.IsBubble3D
        {
            get { return false; }
        }

        /// <summary>
        /// A Combo parent asks the owning chart to judge this series alone, so its fill and markers
        /// count; parent types that HasSpecialSeriesType accepts are mapped from the series type;
        /// every other parent type is returned unchanged.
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
