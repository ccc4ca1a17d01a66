/*
 * Holds one parsed radar series and answers ISeries queries about it. A reader fills it with
 * SetProperty: the known child ids set the marker, data labels, category and value sources or
 * extensions, data points are appended to a list created on first use, and any other id is passed
 * to the lazily created shared group if that group accepts it. Chart code then reads the series
 * through ISeries, where Val serves as the numeric source and Cat as the axis source. Features
 * radar series lack, such as error bars, trendlines, explosion and smoothing, answer null or
 * false.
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
    internal class CT_RadarSer :
        Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty,
        ISeries
    {
        #region Private Members

        /// <summary>
        /// Marker settings; ISeries.CT_Marker exposes them, and CT_RadarChart.GetChartType reads
        /// their symbol to choose between plain and marker radar types.
        /// </summary>
        private CT_Marker_Chart markerField;

        /// <summary>
        /// The list fields are never created here; SetProperty creates DPt when the first data
        /// point arrives.
        /// </summary>
        private System.Collections.Generic.List<CT_DPt> dPtField;

        private CT_DLbls dLblsField;

        private CT_AxDataSource catField;

        private CT_NumDataSource valField;

        private System.Collections.Generic.List<CT_Extension> extLstField;
        /// <summary>
        /// Shared series properties, created on first access through Group.
        /// </summary>
        private EG_SerShared _group;

        #endregion Private Members

        [SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")]
        public CT_RadarSer()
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

        public System.Collections.Generic.List<CT_Extension> ExtLst
        {
            get { return this.extLstField; }
            set { this.extLstField = value; }
        }
        /// <summary>
        /// Creates the shared group on first access, so this property never returns null and
        /// SetProperty's default branch can call it directly.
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
        /// Stores one parsed child by its property id. Values are converted with as, so an object
        /// of another type is stored or appended as null.
        /// </summary>
        public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Marker:
                    this.Marker = value as CT_Marker_Chart;
                    break;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.DPt:
                    if (this.DPt == null)
                        this.DPt = new System.Collections.Generic.List<CT_DPt>();
                    this.DPt.Add(value as CT_DPt);
                    break;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.DLbls:
                    this.DLbls = value as CT_DLbls;
                    break;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Cat:
                    this.Cat = value as CT_AxDataSource;
                    break;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Val:
                    this.Val = value as CT_NumDataSource;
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
        /// Chart that owns this series; it has to be set before GetSeriesChartType runs under a
        /// Combo parent, because that path calls into it.
        /// </summary>
        internal IChart ParentChart { get; set; }

        IChart ISeries.Chart
        {
            get { return ParentChart; }
        }

        SeriesType ISeries.SeriesType
        {
            get { return SeriesType.Radar; }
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
            get { return null; }
        }

        bool ISeries.InvertIfNegativeValue
        {
            // Radar series has no fill invert
            get { return false; }
        }

        /// <summary>
        /// The value data doubles as the numeric source for chart building.
        /// </summary>
        CT_NumDataSource ISeries.CT_NumDataSource
        {
            get { return Val; }
        }

        /// <summary>
        /// The category data doubles as the axis source.
        /// </summary>
        CT_AxDataSource ISeries.CT_AxDataSource
        {
            get { return Cat; }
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
            return null; // no explosion for Radar type charts
        }

        CT_Boolean ISeries.GetSmooth()
        {
            return null;
        }

        /// <summary>
        /// Reads the series index from the shared group and casts it to int; this dereferences Idx,
        /// so the group must hold an index.
        /// </summary>
        int ISeries.Index
        {
            get { return (int)Group.Idx.Val; }
        }

        List<CT_Trendline> ISeries.GetTrendlines()
        {
            return null;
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
            // Returns the live list, null when no data point was parsed.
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
        /// A Combo parent asks the owning chart to judge this series on its own, so its markers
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
