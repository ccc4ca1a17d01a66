/*
 * Holds the parsed contents of a scatter chart element and exposes them through IChart.
 * SetProperty stores each child by id: style, vary-colors, data labels and extensions replace the
 * stored value, while series and axis ids are appended to lists the constructor creates.
 * GetChartType derives the scatter ChartType in three stages: the scatter style sets a starting
 * type, one series' line fill can switch between plain and line types, and that series' marker
 * symbol then switches between marker and no-marker variants. For the smooth-marker style it also
 * checks every series of the chart through DMLChartUtils. Queries with no scatter meaning answer
 * null.
 */
using System.Collections.Generic;
using System.Xml.Schema;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.Excel.Charts;
using System.Diagnostics.CodeAnalysis;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
    internal class CT_ScatterChart : Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty,
        IChart
    {
        #region Private Members

        /// <summary>
        /// Scatter sub-style; when null, GetChartType treats it as none, which yields XYScatter.
        /// </summary>
        private CT_ScatterStyle scatterStyleField;

        private CT_Boolean varyColorsField;

        private System.Collections.Generic.List<CT_ScatterSer> serField;

        private CT_DLbls dLblsField;

        private System.Collections.Generic.List<CT_UnsignedInt> axIdField;

        private System.Collections.Generic.List<CT_Extension> extLstField;

        #endregion Private Members

        [SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")]
        public CT_ScatterChart()
        {
            // Creating both lists here lets SetProperty append without null checks; they stay null
            // only if a caller assigns null through the setters.
            this.serField = new System.Collections.Generic.List<CT_ScatterSer>();
            this.axIdField = new System.Collections.Generic.List<CT_UnsignedInt>();
        }

        public CT_ScatterStyle ScatterStyle
        {
            get
            {
                return this.scatterStyleField;
            }
            set
            {
                this.scatterStyleField = value;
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

        public System.Collections.Generic.List<CT_ScatterSer> Ser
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
        /// Stores one parsed child by its property id; values converted with as are stored or
        /// appended as null when they have another type, and ids without a case are ignored.
        /// </summary>
        public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.ScatterStyle:
                    this.ScatterStyle = value as CT_ScatterStyle;
                    break;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.VaryColors:
                    this.VaryColors = value as CT_Boolean;
                    break;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Ser:
                    // Ser and AxId are created by the constructor, so these calls can add to
                    // them directly.
                    this.Ser.Add(value as CT_ScatterSer);
                    break;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.DLbls:
                    this.DLbls = value as CT_DLbls;
                    break;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.AxId:
                    this.AxId.Add(value as CT_UnsignedInt);
                    break;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.ExtLst:
                    // A value that is not a CT_ExtensionList reaches this cast as null.
                    this.ExtLst = (System.Collections.Generic.List<CT_Extension>)(value as CT_ExtensionList);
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

        #region IChart Members

        /// <summary>
        /// The stages run in a fixed order, and the later ones override the earlier ones. Example:
        /// style marker with a series that has a line fill and marker symbol none goes XYScatter,
        /// then XYScatterLines from the fill, then XYScatterLinesNoMarkers from the symbol. With no
        /// series passed, isLine and hasFill stay null, so only the style decides.
        /// </summary>
        ChartType IChart.GetChartType(CT_ChartSpace chartSpace, ISeries ser)
        {
            var scatterType = this.ScatterStyle;
            ST_ScatterStyle scatterSubType = scatterType != null ? scatterType.Val : ST_ScatterStyle.none;

            // Null means the series gave no marker symbol; true means a symbol other than none.
            bool? isLine = null;
            bool? hasFill = null;

            if (ser != null)
            {
                var ctMarker = ser.CT_Marker;
                var ctMarkerSymbol = ctMarker != null ? ctMarker.Symbol : null;
                if (ctMarkerSymbol != null)
                {
                    // isLine == false refers to ST_MarkerStyle.none
                    isLine = ctMarkerSymbol.Val != ST_MarkerStyle.none;
                }

                // Only computed when a series is given; a null result leaves the fill stage out.
                hasFill = DMLChartUtils.HasLineFill(ser.SharedProps);
            }

            ChartType chartType = ChartType.XYScatter;
            switch (scatterSubType)
            {
                // Without a symbol, or with symbol none, the line style falls to the no-marker
                // variant.
                case ST_ScatterStyle.line:
                    if (isLine.HasValue && isLine.Value)
                        chartType = ChartType.XYScatterLines;
                    else
                        chartType = ChartType.XYScatterLinesNoMarkers;
                    break;

                case ST_ScatterStyle.lineMarker:
                    chartType = ChartType.XYScatterLines;
                    break;

                case ST_ScatterStyle.smooth:
                    chartType = ChartType.XYScatterSmoothNoMarkers;
                    break;

                // Depends on all series of this chart, not only the one passed in, so one series
                // without markers turns the whole style into XYScatterSmoothNoMarkers.
                case ST_ScatterStyle.smoothMarker:
                    var allHaveMarkers = DMLChartUtils.AllSeriesHaveMarkers(this);
                    chartType = allHaveMarkers ? ChartType.XYScatterSmooth : ChartType.XYScatterSmoothNoMarkers;
                    break;
            }

            // Only the plain and line types react to fill; line fill turns XYScatter into
            // XYScatterLines, and no fill turns XYScatterLines back into XYScatter.
            if (hasFill.HasValue)
            {
                switch (chartType)
                {
                    case ChartType.XYScatter:
                        if (hasFill.Value)
                            chartType = ChartType.XYScatterLines;
                        break;

                    case ChartType.XYScatterLines:
                        if (!hasFill.Value)
                            chartType = ChartType.XYScatter;
                        break;
                }
            }

            // Runs after the fill stage, so a type the fill stage just produced can still lose or
            // gain markers here; XYScatter itself is not touched.
            if (isLine.HasValue)
            {
                switch (chartType)
                {
                    case ChartType.XYScatterLines:
                        if (isLine.HasValue && !isLine.Value)
                            chartType = ChartType.XYScatterLinesNoMarkers;
                        break;

                    case ChartType.XYScatterLinesNoMarkers:
                        if (isLine.HasValue && isLine.Value)
                            chartType = ChartType.XYScatterLines;
                        break;

                    case ChartType.XYScatterSmooth:
                        if (isLine.HasValue && !isLine.Value)
                            chartType = ChartType.XYScatterSmoothNoMarkers;
                        break;

                    case ChartType.XYScatterSmoothNoMarkers:
                        if (isLine.HasValue && isLine.Value)
                            chartType = ChartType.XYScatterSmooth;
                        break;
                }
            }

            return chartType;
        }

        SeriesType IChart.SeriesType
        {
            get { return SeriesType.Scatter; }
        }

        ST_Shape? IChart.ST_Shape
        {
            get { return null; }
        }

        /// <summary>
        /// Passes the live series list to DMLChartUtils.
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
            return null;  // No Series line for ScatterChart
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
            // no gap for Scatter chart
            depth = null;
            width = null;
        }

        /// <summary>
        /// Returns the stored list itself, so callers see later additions.
        /// </summary>
        List<CT_UnsignedInt> IChart.AxisIds
        {
            get { return AxId; }
        }

        #endregion
    }
}
