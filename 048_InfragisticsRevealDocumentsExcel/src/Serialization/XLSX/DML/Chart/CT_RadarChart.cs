/*
 * Holds the parsed contents of a radar chart element and exposes them to chart building through
 * IChart. A reader fills the object with one SetProperty call per child element: single-valued
 * children replace the stored value, while series and axis ids are appended in arrival order.
 * GetChartType then combines the chart's radar style with one series' marker symbol to pick a
 * ChartType, and GetSeries hands the series list to DMLChartUtils. Queries that have no meaning
 * for a radar chart, such as hole size, overlap, series lines and gaps, answer null.
 */
using System.Collections.Generic;
using System.Xml.Schema;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.Excel.Charts;
using System.Diagnostics.CodeAnalysis;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
    internal class CT_RadarChart : Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty,
        IChart
    {
        #region Private Members

        /// <summary>
        /// Radar sub-style element; when it is null, GetChartType treats the chart as the standard
        /// style.
        /// </summary>
        private CT_RadarStyle radarStyleField;

        private CT_Boolean varyColorsField;

        /// <summary>
        /// Series in the order SetProperty received them; this stays null until the first series
        /// arrives, unless a list is assigned through Ser.
        /// </summary>
        private System.Collections.Generic.List<CT_RadarSer> serField;

        private CT_DLbls dLblsField;

        /// <summary>
        /// Axis ids in arrival order, exposed unchanged through IChart.AxisIds; null until the
        /// first id arrives.
        /// </summary>
        private System.Collections.Generic.List<CT_UnsignedInt> axIdField;

        private System.Collections.Generic.List<CT_Extension> extLstField;

        #endregion Private Members

        [SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")]
        public CT_RadarChart()
        {
        }

        public CT_RadarStyle RadarStyle
        {
            get
            {
                return this.radarStyleField;
            }
            set
            {
                this.radarStyleField = value;
            }
        }

        public CT_Boolean VaryColors
        {
            get
            {
                return this.varyColorsField;
            }
            set
            {
                this.varyColorsField = value;
            }
        }

        public System.Collections.Generic.List<CT_RadarSer> Ser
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
        /// <summary>
        /// Stores one parsed child by its property id. Each value is converted with as, so an
        /// object of another type is stored, or appended, as null instead of throwing. Ids without
        /// a case here are ignored.
        /// </summary>
        public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.RadarStyle:
                    this.RadarStyle = value as CT_RadarStyle;
                    break;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.VaryColors:
                    this.VaryColors = value as CT_Boolean;
                    break;
                // Ser and AxId are created on first use when they have not been assigned yet.
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Ser:
                    if (this.Ser == null)
                        this.Ser = new System.Collections.Generic.List<CT_RadarSer>();
                    this.Ser.Add(value as CT_RadarSer);
                    break;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.DLbls:
                    this.DLbls = value as CT_DLbls;
                    break;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.AxId:
                    if (this.AxId == null)
                        this.AxId = new System.Collections.Generic.List<CT_UnsignedInt>();
                    this.AxId.Add(value as CT_UnsignedInt);
                    break;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.ExtLst:
                    // A value that is not a CT_ExtensionList reaches this cast as null.
                    this.ExtLst = (System.Collections.Generic.List<CT_Extension>)(value as CT_ExtensionList);
                    break;
            }
        }
        /// <summary>
        /// Returns the runtime type name, so derived types report their own name.
        /// </summary>
        public override string ToString()
        {
            var t = this.GetType();
            if (t != null)
                return t.Name;
            return base.ToString();
        }

        #region IChart Members

        /// <summary>
        /// Starts from the radar style and then lets the series' marker symbol switch between the
        /// plain and marker variants. Example: style marker gives RadarMarkers, but a series whose
        /// symbol is none turns it back into Radar; with style standard, a symbol other than none
        /// gives RadarMarkers.
        /// </summary>
        ChartType IChart.GetChartType(CT_ChartSpace chartSpace, ISeries ser)
        {
            var radarType = this.RadarStyle;
            // A missing style element counts as standard, which leaves the starting value Radar.
            ST_RadarStyle radarSubType = radarType != null ? radarType.Val : ST_RadarStyle.standard;

            ChartType chartType = ChartType.Radar;
            switch (radarSubType)
            {
                case ST_RadarStyle.filled:
                    chartType = ChartType.RadarFilled;
                    break;

                case ST_RadarStyle.marker:
                    chartType = ChartType.RadarMarkers;
                    break;
            }

            // marker == false refers to ST_MarkerStyle.none which refers to no markers
            if (ser != null)
            {
                bool? isMarkSet = null;

                var ctMarker = ser.CT_Marker;
                var ctMarkerSymbol = ctMarker != null ? ctMarker.Symbol : null;
                if (ctMarkerSymbol != null)
                {
                    //isMarkSet == false refers to ST_MarkerStyle.none which refers to no markers
                    isMarkSet = ctMarkerSymbol.Val != ST_MarkerStyle.none;
                }

                // A series with no marker or no symbol leaves the style's result as it is.
                if (isMarkSet.HasValue)
                {
                    // RadarFilled has no case here, so a filled chart keeps its type whatever the
                    // markers say.
                    switch (chartType)
                    {
                        case ChartType.Radar:
                            if (isMarkSet.Value)
                                chartType = ChartType.RadarMarkers;
                            break;

                        case ChartType.RadarMarkers:
                            if (!isMarkSet.Value)
                                chartType = ChartType.Radar;
                            break;
                    }
                }
            }

            return chartType;
        }

        SeriesType IChart.SeriesType
        {
            get { return SeriesType.Radar; }
        }

        ST_Shape? IChart.ST_Shape
        {
            get { return null; }
        }

        /// <summary>
        /// Passes the live series list, which is null if no series was ever added.
        /// </summary>
        List<ISeries> IChart.GetSeries()
        {
            return DMLChartUtils.ToISeriesList(Ser);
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
            return null;  // No Series line for RadarChart
        }

        int? IChart.GetOverlap()
        {
            return null;
        }

        /// <summary>
        /// Null means the element was absent; otherwise CT_Boolean's explicit bool conversion gives
        /// the value.
        /// </summary>
        bool? IChart.GetVaryColors()
        {
            return VaryColors != null ? (bool)VaryColors : (bool?)null;
        }

        void IChart.GetGap(out CT_GapAmount depth, out CT_GapAmount width)
        {
            // no gap for Radar chart
            depth = null;
            width = null;
        }

        /// <summary>
        /// Returns the stored list itself, not a copy, so callers see later additions; it may be
        /// null.
        /// </summary>
        List<CT_UnsignedInt> IChart.AxisIds
        {
            get { return AxId; }
        }

        #endregion
    }
}
