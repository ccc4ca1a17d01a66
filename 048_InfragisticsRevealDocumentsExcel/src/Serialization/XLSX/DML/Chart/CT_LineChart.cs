/*
 * Holds a 2-D line chart element's parsed contents and reports them through IChart. Besides axis
 * ids and extensions, it keeps high-low lines, up/down bars, a chart-level marker and a smooth
 * flag. Series, grouping and vary-colors live in the lazily created EG_LineChartShared, which
 * receives any id SetProperty does not handle itself. GetChartType picks one of six line chart
 * types. It combines the grouping with a marker decision drawn from MarkerAsBoolean, the Marker
 * element and, when one is passed, a single series' own marker.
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
	internal class CT_LineChart : ISupportSetProperty, IChart
	{
		private CT_ChartLines hiLowLinesField;
		
		private CT_UpDownBars upDownBarsField;
		
		private CT_Marker_Chart  markerField;
		
		private CT_Boolean  smoothField;
		
		private System.Collections.Generic.List<CT_UnsignedInt>  axIdField;
		
		private System.Collections.Generic.List<CT_Extension>  extLstField;

        /// <summary>
        /// Created on the first read of Group, so Group is never null.
        /// </summary>
        private EG_LineChartShared _group;

	    public CT_LineChart()
	    {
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
                // These single-valued cases replace any earlier value. A value of another type is
                // stored as null.
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.HiLowLines:
                    this.HiLowLines = value as CT_ChartLines;
                    break;

                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.UpDownBars:
                    this.UpDownBars = value as CT_UpDownBars;
                    break;

                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Marker:
                    this.Marker = value as CT_Marker_Chart;
                    break;

                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Smooth:
                    this.Smooth = value as CT_Boolean;
                    break;
                
                // Axis ids are appended in document order; the list is created when the first id
                // arrives.
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.AxId:
                    if (this.AxId == null)
                        this.AxId = new System.Collections.Generic.List<CT_UnsignedInt>();
                    this.AxId.Add(value as CT_UnsignedInt);
                    break;
                
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.ExtLst:
                    this.ExtLst = value as CT_ExtensionList;
                    break;
                // Ids the shared group does not report through HasProperty are dropped.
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
            // Null when there is no grouping element; that case is handled before the switch
            // below.
            var groupVal = this.Group.Grouping == null ? null : (ST_Grouping?)this.Group.Grouping.Val;
            var serMarker = this.Marker;
            var serMarkerSymbol = serMarker == null ? null : serMarker.Symbol;
            // Without a Symbol, the style is taken as the enum default, which the next line treats
            // as no marker.
            var serMarkerType = serMarkerSymbol == null ? default(ST_MarkerStyle) : serMarkerSymbol.Val;
            // When MarkerAsBoolean is set, it decides outright. Otherwise markers are on only if a
            // Marker element exists and its symbol differs from the enum default, so a missing
            // Marker means no markers.
            bool useMarker = this.MarkerAsBoolean == null ? (serMarker != null && serMarkerType != default(ST_MarkerStyle)) : this.MarkerAsBoolean == true;

            // A passed series can override the chart-level choice. A series symbol of none forces
            // markers off. A series with no symbol, or with a non-default one, turns markers on if
            // they were off. For example, with MarkerAsBoolean false and a series carrying no
            // Marker symbol, useMarker ends up true.
            if (ser != null)
            {
                var seriesMarker = ser.CT_Marker;
                var seriesMarkerSymbol = seriesMarker == null ? null : seriesMarker.Symbol;
                bool mustBeFalse = seriesMarkerSymbol != null && seriesMarkerSymbol.Val == ST_MarkerStyle.none;
                bool mustBeTrue = seriesMarkerSymbol == null || seriesMarkerSymbol.Val != default(ST_MarkerStyle);

                if (mustBeFalse)
                    useMarker = false;
                else if ((!useMarker) && mustBeTrue)
                    useMarker = true;
            }

            // With no grouping element, the chart is a plain line chart: useMarker true gives
            // LineMarkers, and false gives Line.
            if (groupVal == null)
            {
                if (useMarker)
                    return Infragistics.Reveal.Documents.Excel.Charts.ChartType.LineMarkers;
                else
                    return Infragistics.Reveal.Documents.Excel.Charts.ChartType.Line;
            }

            ST_Grouping grouping = (ST_Grouping)groupVal;
            // percentStacked selects the Stacked100 variants and stacked selects the Stacked
            // variants. Any other value, such as standard, falls through to the unstacked types
            // after the switch.
            switch (grouping)
            {
                case ST_Grouping.percentStacked:
                    if (useMarker)
                        return Infragistics.Reveal.Documents.Excel.Charts.ChartType.LineMarkersStacked100;
                    else
                        return Infragistics.Reveal.Documents.Excel.Charts.ChartType.LineStacked100;

                case ST_Grouping.stacked:
                    if (useMarker)
                        return Infragistics.Reveal.Documents.Excel.Charts.ChartType.LineMarkersStacked;
                    else
                        return Infragistics.Reveal.Documents.Excel.Charts.ChartType.LineStacked;
            }

            if (useMarker)
                return Infragistics.Reveal.Documents.Excel.Charts.ChartType.LineMarkers;
            else
                return Infragistics.Reveal.Documents.Excel.Charts.ChartType.Line;
        }

        /// <summary>
        /// Not assigned in this class. When it is null, GetChartType falls back to inspecting the
        /// Marker element.
        /// </summary>
        public bool? MarkerAsBoolean { get; set; }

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
            return this.Group.VaryColors == null ? (bool?)null : (bool)this.Group.VaryColors;
        }

        void IChart.GetGap(out CT_GapAmount depth, out CT_GapAmount width)
        {
            // This chart reports neither a depth gap nor a width gap.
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
