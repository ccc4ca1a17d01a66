/*
 * Collects the contents of a chart plot area: its layout, chart groups, axes, data table, shape
 * properties and extensions, each assigned as the parser reports them through SetProperty. Most
 * chart kinds have one slot. Area, line, pie, doughnut, bar and of-pie charts have two slots, and
 * radar and scatter charts have four. Each new group fills the first empty slot of its kind, and
 * any group beyond the last slot is dropped. Axes of all four kinds share one list in document
 * order.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.CellReferences;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.RelationshipDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.DataStructures;
using System;
using System.Collections.Generic;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
    internal class CT_PlotArea : ISupportSetProperty {
        /// <summary>
        /// Holds value, category, date and series axes together, in the order they were read.
        /// </summary>
        private List<IAxis> axes;
        /// <summary>
        /// Created lazily by the Charts getter. SetProperty never adds to it.
        /// </summary>
        private List<IChart> charts;
        public CT_Layout Layout { get; set; }
        public CT_AreaChart AreaChart { get; set; }
        public CT_Area3DChart Area3DChart { get; set; }
        public CT_LineChart LineChart { get; set; }
        public CT_Line3DChart Line3DChart { get; set; }
        public CT_StockChart StockChart { get; set; }
        public CT_RadarChart RadarChart { get; set; }
        public CT_ScatterChart ScatterChart { get; set; }
        public CT_PieChart PieChart { get; set; }
        public CT_Pie3DChart Pie3DChart { get; set; }
        public CT_DoughnutChart DoughnutChart { get; set; }
        public CT_BarChart BarChart { get; set; }
        public CT_Bar3DChart Bar3DChart { get; set; }
        public CT_OfPieChart OfPieChart { get; set; }
        public CT_SurfaceChart SurfaceChart { get; set; }
        public CT_Surface3DChart Surface3DChart { get; set; }
        public CT_BubbleChart BubbleChart { get; set; }
        /// <summary>
        /// Second slots for chart kinds that may appear more than once in a plot area. Each is
        /// filled only after its primary slot is taken.
        /// </summary>
        public CT_AreaChart AreaChart2 { get; set; }
        public CT_LineChart LineChart2 { get; set; }
        public CT_RadarChart RadarChart2 { get; set; }
        /// <summary>
        /// Third and fourth radar slots, filled in turn after RadarChart and RadarChart2.
        /// </summary>
        public CT_RadarChart RadarChart3 { get; set; }
        public CT_RadarChart RadarChart4 { get; set; }
        public CT_ScatterChart ScatterChart2 { get; set; }
        public CT_ScatterChart ScatterChart3 { get; set; }
        public CT_ScatterChart ScatterChart4 { get; set; }
        public CT_BarChart BarChart2 { get; set; }
        public CT_PieChart PieChart2 { get; set; }
        public CT_DoughnutChart DoughnutChart2 { get; set; }
        public CT_OfPieChart OfPieChart2 { get; set; }
        /// <summary>
        /// The capacity of 4 only sizes the first allocation. More axes still fit because the list
        /// grows.
        /// </summary>
        public List<IAxis> Axes {
            get {
                if (this.axes == null)
                    this.axes = new List<IAxis>(4);
                return this.axes;
            }
        }
        /// <summary>
        /// Built on first access, so this getter never returns null.
        /// </summary>
        public List<IChart> Charts {
            get {
                if (this.charts == null)
                    this.charts = new List<IChart>();
                return this.charts;
            }
        }
        public CT_DTable DTable { get; set; }
        public CT_ShapeProperties_DML SpPr { get; set; }
        public CT_ExtensionList ExtLst { get; set; }
        void ISupportSetProperty.SetProperty(ElementPropertyIds propId, object value) {
            switch (propId) {
                case ElementPropertyIds.layout:
                    this.Layout = value as CT_Layout;
                    break;
                case ElementPropertyIds.areaChart:
                    // The first area chart goes to AreaChart and the second to AreaChart2. A third
                    // is ignored: three areaChart elements leave the third unstored.
                    if (this.AreaChart == null)
                        this.AreaChart = value as CT_AreaChart;
                    else if (this.AreaChart2 == null)
                        this.AreaChart2 = value as CT_AreaChart;
                    break;
                case ElementPropertyIds.area3DChart:
                    // Single-slot kinds like this one overwrite, so a second 3D area chart
                    // replaces the first.
                    this.Area3DChart = value as CT_Area3DChart;
                    break;
                case ElementPropertyIds.lineChart:
                    if (this.LineChart == null)
                        this.LineChart = value as CT_LineChart;
                    else if (this.LineChart2 == null)
                        this.LineChart2 = value as CT_LineChart;
                    break;
                case ElementPropertyIds.line3DChart:
                    this.Line3DChart = value as CT_Line3DChart;
                    break;
                case ElementPropertyIds.stockChart:
                    this.StockChart = value as CT_StockChart;
                    break;
                case ElementPropertyIds.radarChart:
                    // The four slots are filled in order, and a fifth radar chart is dropped.
                    // Example: after two radar charts, the next one lands in RadarChart3.
                    if (this.RadarChart == null)
                        this.RadarChart = value as CT_RadarChart;
                    else if (this.RadarChart2 == null)
                        this.RadarChart2 = value as CT_RadarChart;
                    else if (this.RadarChart3 == null)
                        this.RadarChart3 = value as CT_RadarChart;
                    else if (this.RadarChart4 == null)
                        this.RadarChart4 = value as CT_RadarChart;
                    break;
                case ElementPropertyIds.scatterChart:
                    // Scatter charts follow the same four-slot pattern as radar charts. Any
                    // scatter chart after ScatterChart4 is filled is ignored.
                    if (this.ScatterChart == null)
                        this.ScatterChart = value as CT_ScatterChart;
                    else if (this.ScatterChart2 == null)
                        this.ScatterChart2 = value as CT_ScatterChart;
                    else if (this.ScatterChart3 == null)
                        this.ScatterChart3 = value as CT_ScatterChart;
                    else if (this.ScatterChart4 == null)
                        this.ScatterChart4 = value as CT_ScatterChart;
                    break;
                case ElementPropertyIds.pieChart:
                    if (this.PieChart == null)
                        this.PieChart = value as CT_PieChart;
                    else if (this.PieChart2 == null)
                        this.PieChart2 = value as CT_PieChart;
                    break;
                case ElementPropertyIds.pie3DChart:
                    this.Pie3DChart = value as CT_Pie3DChart;
                    break;
                case ElementPropertyIds.doughnutChart:
                    if (this.DoughnutChart == null)
                        this.DoughnutChart = value as CT_DoughnutChart;
                    else if (this.DoughnutChart2 == null)
                        this.DoughnutChart2 = value as CT_DoughnutChart;
                    break;
                case ElementPropertyIds.barChart:
                    // Like area, line, pie, doughnut and of-pie charts, bar charts have two slots,
                    // so a third bar chart is discarded. Bar3DChart has its own single slot.
                    if (this.BarChart == null)
                        this.BarChart = value as CT_BarChart;
                    else if (this.BarChart2 == null)
                        this.BarChart2 = value as CT_BarChart;
                    break;
                case ElementPropertyIds.bar3DChart:
                    this.Bar3DChart = value as CT_Bar3DChart;
                    break;
                case ElementPropertyIds.ofPieChart:
                    if (this.OfPieChart == null)
                        this.OfPieChart = value as CT_OfPieChart;
                    else if (this.OfPieChart2 == null)
                        this.OfPieChart2 = value as CT_OfPieChart;
                    break;
                case ElementPropertyIds.surfaceChart:
                    this.SurfaceChart = value as CT_SurfaceChart;
                    break;
                case ElementPropertyIds.surface3DChart:
                    this.Surface3DChart = value as CT_Surface3DChart;
                    break;
                case ElementPropertyIds.bubbleChart:
                    this.BubbleChart = value as CT_BubbleChart;
                    break;
                // Each axis kind is added to the shared Axes list as it arrives, so callers see
                // axes in document order. A value of the wrong type adds a null entry.
                case ElementPropertyIds.valAx:
                    this.Axes.Add(value as CT_ValAx);
                    break;
                case ElementPropertyIds.catAx:
                    this.Axes.Add(value as CT_CatAx);
                    break;
                case ElementPropertyIds.dateAx:
                    this.Axes.Add(value as CT_DateAx);
                    break;
                case ElementPropertyIds.serAx:
                    this.Axes.Add(value as CT_SerAx);
                    break;
                case ElementPropertyIds.dTable:
                    this.DTable = value as CT_DTable;
                    break;
                case ElementPropertyIds.spPr:
                    this.SpPr = value as CT_ShapeProperties_DML;
                    break;
                case ElementPropertyIds.extLst:
                    this.ExtLst = value as CT_ExtensionList;
                    break;
            }
        }
        /// <summary>
        /// Returns the runtime type name, which is also what a subclass would report.
        /// </summary>
        public override string ToString() {
            Type baseType = this.GetType();
            if (baseType != null)
                return baseType.Name;
            return base.ToString();
        }
    }
}
