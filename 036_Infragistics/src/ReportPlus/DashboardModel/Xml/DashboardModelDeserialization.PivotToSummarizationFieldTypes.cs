/*
 * Builds dashboard model objects from XML reached through an XPathNavigator. The objects are
 * pivot, scatter, scatter-map, gauge, single-value and sparkline data specs and settings, filters,
 * resources, public widgets and summarization fields. Each reader returns null for a null
 * navigator and otherwise creates a new object. It fills scalar properties from
 * NativeXmlUtility.EvaluateXPath plus a Read helper, nested objects by passing a SelectSingleNode
 * result to another reader, and lists by looping over SelectNodeList results. Abstract types are
 * resolved from the string GetXsiType returns and handed to the matching concrete reader, with a
 * thrown Exception for unknown names. The same nsResolver is threaded through every call, so
 * nested lookups resolve prefixes the same way as their parent.
 */
using System;
using System.Collections.Generic;
using System.Xml;
using System.Xml.XPath;
using Infragistics.ReportPlus.AlgorithmsModel;
using Infragistics.ReportPlus.DataModel;
using System.Xml.Serialization;
using Infragistics.ReportPlus.DashboardModel.Forecasting;
 
namespace Infragistics.ReportPlus.DashboardModel.Xml {
    public partial class DashboardModelDeserialization {

        /// <summary>
        /// Builds a pivot data spec. It reads AdHocFields as a nullable int and FormatVersion with
        /// 0 as ReadInt's second argument, then fills four lists and finally ShowGrandTotals. Rows
        /// and Columns both go through ReadDimensionColumnSpecType while Values go through
        /// ReadMeasureColumnSpecType, so whether an entry is a dimension or a measure is fixed by
        /// the element it sits under.
        /// </summary>
        private static PivotVisualizationDataSpec ReadPivotVisualizationDataSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver) {
            // A null navigator yields null rather than an empty spec. A caller that passes a
            // lookup result of null therefore gets a null property, not a default object.
            if (nav == null) { return null; }
            PivotVisualizationDataSpec item = new PivotVisualizationDataSpec();
            item.AdHocFields = NativeXmlUtility.ReadIntNullable(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "AdHocFields"));
            item.FormatVersion = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FormatVersion"), 0);
            // SelectNodeList is given a wrapper name and an item name. The returned list is used
            // without a null check, so it must be a list; an empty one simply adds nothing.
            List<XPathNavigator> list = NativeXmlUtility.SelectNodeList(nav, nsResolver, "AdHocExpandedElements", "AdHocExpandedElement");
             
            { int n = list.Count;
            // Each loop sits in its own brace block so the local n can be declared again for the
            // next list. Count is read once before looping.
            for (int i = 0; i < n; i++) {
                XPathNavigator itemNav = list[i];
                // Items are appended in the order the list yields them. The AdHocExpandedElements
                // collection is not created here, so the new spec must already hold a non-null
                // collection or Add throws.
                item.AdHocExpandedElements.Add(ReadAdHocExpandedElementType(itemNav, nsResolver));
            }}
             
            // The same list variable is reassigned for each following group and holds only the
            // current group's nodes.
            list = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Rows", "Row");
             
            { int n = list.Count;
            for (int i = 0; i < n; i++) {
                XPathNavigator itemNav = list[i];
                item.Rows.Add(ReadDimensionColumnSpecType(itemNav, nsResolver));
            }}
            // Columns reuse the dimension reader, so a column entry has the same shape as a row
            // entry.
            list = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Columns", "Column");
             
            { int n = list.Count;
            for (int i = 0; i < n; i++) {
                XPathNavigator itemNav = list[i];
                item.Columns.Add(ReadDimensionColumnSpecType(itemNav, nsResolver));
            }}
            // Values are the only measure list in the pivot spec; zero Value items leave the
            // collection as the constructor left it.
            list = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Values", "Value");
             
            { int n = list.Count;
            for (int i = 0; i < n; i++) {
                XPathNavigator itemNav = list[i];
                item.Values.Add(ReadMeasureColumnSpecType(itemNav, nsResolver));
            }}
            // ShowGrandTotals is read with no second argument, unlike the scatter-map booleans,
            // which pass an explicit true or false.
            item.ShowGrandTotals = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ShowGrandTotals"));
            return item;
        }
        /// <summary>
        /// Reads pivot settings: the visualization type string, HideGrandTotals, a font size enum,
        /// a grid style and the per-column styles. ReadSparklineVisualizationSettingsType opens
        /// with the same sequence, so a change to these shared grid settings belongs in both.
        /// </summary>
        private static PivotVisualizationSettings ReadPivotVisualizationSettingsType(XPathNavigator nav, IXmlNamespaceResolver nsResolver) {
            if (nav == null) { return null; }
            PivotVisualizationSettings item = new PivotVisualizationSettings();
            item.VisualizationType = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "VisualizationType"));
            item.HideGrandTotals = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "HideGrandTotals"));
            item.FontSize = DashboardEnumDeserialization.ReadFontSizeType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FontSize"));
            // Style is read with SelectSingleNode rather than EvaluateXPath because it is a nested
            // object passed whole to ReadGridVisualizationStyle.
            item.Style = ReadGridVisualizationStyle(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Style"), nsResolver);
            List<XPathNavigator> list = NativeXmlUtility.SelectNodeList(nav, nsResolver, "VisualizationColumns", "VisualizationColumnStyle");
             
            // This loop reads list.Count on every pass instead of caching it. The result is the
            // same because the list is not changed inside the loop.
            for (int i = 0; i < list.Count; i++) {
                XPathNavigator itemNav = list[i];
                item.VisualizationColumns.Add(ReadVisualizationColumnStyleType(itemNav, nsResolver));
            }
            return item;
        }
        /// <summary>
        /// Dispatches the abstract PostTransformation on the type name from GetXsiType. Each of the
        /// five known names goes to its concrete reader. The checks are mutually exclusive, so
        /// their order does not affect the result, and any other name reaches the throw.
        /// </summary>
        private static PostTransformation ReadPostTransformationType(XPathNavigator nav, IXmlNamespaceResolver nsResolver) {
            if (nav == null) { return null; }
            string type = NativeXmlUtility.GetXsiType(nav, nsResolver);
            if (type == "ForecastingTransformationType") { return ReadForecastingTransformationType(nav, nsResolver); }
            if (type == "LinearRegressionTransformationType") { return ReadLinearRegressionTransformationType(nav, nsResolver); }
            if (type == "MLPostTransformationType") { return ReadMLPostTransformationType(nav, nsResolver); }
            if (type == "OutliersTransformationType") { return ReadOutliersTransformationType(nav, nsResolver); }
            if (type == "TimeSeriesTransformationType") { return ReadTimeSeriesTransformationType(nav, nsResolver); }
            // The message appends type as it is. When type is null, C# string concatenation treats
            // it as empty and the message is just the prefix.
            throw new Exception("Invalid element type: " + type);
        }
        /// <summary>
        /// The only public reader here reads a data source and a widget from two child elements. If
        /// either lookup yields null, that reader's null check leaves the property null instead of
        /// throwing.
        /// </summary>
        public static PublicWidget ReadPublicWidgetType(XPathNavigator nav, IXmlNamespaceResolver nsResolver) {
            if (nav == null) { return null; }
            PublicWidget item = new PublicWidget();
            item.DataSource = ReadBaseDataSourceType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "DataSource"), nsResolver);
            item.Widget = ReadWidgetType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Widget"), nsResolver);
            return item;
        }
        /// <summary>
        /// Reads a quick filter's field name and IsDynamic flag. Neither call passes a second
        /// argument, so both values come straight from the helpers.
        /// </summary>
        private static QuickFilter ReadQuickFilterType(XPathNavigator nav, IXmlNamespaceResolver nsResolver) {
            if (nav == null) { return null; }
            QuickFilter item = new QuickFilter();
            item.FieldName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FieldName"));
            item.IsDynamic = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "IsDynamic"));
            return item;
        }
        /// <summary>
        /// Reads a resource data spec: a nested data source item, Expiration with 1440 as ReadInt's
        /// second argument, and a nested bindings object.
        /// </summary>
        private static ResourceDataSpec ReadResourceDataSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver) {
            if (nav == null) { return null; }
            ResourceDataSpec item = new ResourceDataSpec();
            item.DataSourceItem = ReadBaseDataSourceItemType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "DataSourceItem"), nsResolver);
            item.Expiration = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Expiration"), 1440);
            item.Bindings = ReadDataSpecBindingsType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Bindings"), nsResolver);
            return item;
        }
        /// <summary>
        /// Reads a scatter map data spec. Two flags get explicit second arguments: false for
        /// IsSingleLocationField and true for IsColorByValue. Five single dimension slots are each
        /// read from a child of the same name. MapColor and Radius are measure lists that both use
        /// "Value" as the item name, so only the wrapper name tells them apart.
        /// </summary>
        private static ScatterMapVisualizationDataSpec ReadScatterMapVisualizationDataSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver) {
            if (nav == null) { return null; }
            ScatterMapVisualizationDataSpec item = new ScatterMapVisualizationDataSpec();
            item.IsSingleLocationField = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "IsSingleLocationField"), false);
            item.IsColorByValue = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "IsColorByValue"), true);
            // Location, Latitude and Longitude are each read on their own. Any of them may end up
            // null regardless of the IsSingleLocationField value read above.
            item.Location = ReadDimensionColumnSpecType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Location"), nsResolver);
            item.Latitude = ReadDimensionColumnSpecType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Latitude"), nsResolver);
            item.Longitude = ReadDimensionColumnSpecType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Longitude"), nsResolver);
            item.Label = ReadDimensionColumnSpecType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Label"), nsResolver);
            item.MapColorCategory = ReadDimensionColumnSpecType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "MapColorCategory"), nsResolver);
            List<XPathNavigator> list = NativeXmlUtility.SelectNodeList(nav, nsResolver, "MapColor", "Value");
            
            { int n = list.Count;
            for (int i = 0; i < n; i++) {
                XPathNavigator itemNav = list[i];
                item.MapColor.Add(ReadMeasureColumnSpecType(itemNav, nsResolver));
            }}
            // list is reassigned, so the Radius loop sees only the Value items found for the
            // Radius wrapper.
            list = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Radius", "Value");
            
            { int n = list.Count;
            for (int i = 0; i < n; i++) {
                XPathNavigator itemNav = list[i];
                item.Radius.Add(ReadMeasureColumnSpecType(itemNav, nsResolver));
            }}
            return item;
        }
        /// <summary>
        /// Reads scatter map settings. Most values are scalars with explicit second arguments:
        /// ShowLegends true, UseDifferentMarkers false, ShowTileSource true and ZoomThreshold 3. It
        /// also reads a nullable ColorIndex, an enum colorization mode, and nested
        /// conditional-formatting and zoom-rectangle objects.
        /// </summary>
        private static ScatterMapVisualizationSettings ReadScatterMapVisualizationSettingsType(XPathNavigator nav, IXmlNamespaceResolver nsResolver) {
            if (nav == null) { return null; }
            ScatterMapVisualizationSettings item = new ScatterMapVisualizationSettings();
            item.VisualizationType = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "VisualizationType"));
            item.ShowLegends = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ShowLegends"), true);
            item.Region = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Region"));
            // ColorIndex uses ReadIntNullable, which returns int?, so the absence of an index can
            // stay null instead of becoming a number as ZoomThreshold does.
            item.ColorIndex = NativeXmlUtility.ReadIntNullable(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ColorIndex"));
            item.UseDifferentMarkers = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "UseDifferentMarkers"), false);
            item.ColorizationMode = DashboardEnumDeserialization.ReadScatterMapColorizationModeType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ColorizationMode"));
            item.ConditionalFormatting = ReadConditionalFormattingSpecType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "ConditionalFormatting"), nsResolver);
            item.ShowTileSource = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ShowTileSource"), true);
            item.ZoomThreshold = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ZoomThreshold"), 3);
            item.ZoomRectangle = ReadDashboardRectangleType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "ZoomRectangle"), nsResolver);
            return item;
        }
        /// <summary>
        /// Reads a scatter data spec. It shares the AdHocFields, FormatVersion,
        /// AdHocExpandedElements and Rows prologue with the pivot, single-value-category, labels
        /// and sparkline readers. It then adds one Category dimension and X and Y measure lists.
        /// </summary>
        private static ScatterVisualizationDataSpec ReadScatterVisualizationDataSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver) {
            if (nav == null) { return null; }
            ScatterVisualizationDataSpec item = new ScatterVisualizationDataSpec();
            item.AdHocFields = NativeXmlUtility.ReadIntNullable(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "AdHocFields"));
            item.FormatVersion = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FormatVersion"), 0);
            List<XPathNavigator> list = NativeXmlUtility.SelectNodeList(nav, nsResolver, "AdHocExpandedElements", "AdHocExpandedElement");
             
            { int n = list.Count;
            for (int i = 0; i < n; i++) {
                XPathNavigator itemNav = list[i];
                item.AdHocExpandedElements.Add(ReadAdHocExpandedElementType(itemNav, nsResolver));
            }}
             
            list = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Rows", "Row");
             
            { int n = list.Count;
            for (int i = 0; i < n; i++) {
                XPathNavigator itemNav = list[i];
                item.Rows.Add(ReadDimensionColumnSpecType(itemNav, nsResolver));
            }}
            item.Category = ReadDimensionColumnSpecType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Category"), nsResolver);
            // XAxis and YAxis both hold "Value" items and are told apart only by the wrapper name
            // passed to SelectNodeList.
            list = NativeXmlUtility.SelectNodeList(nav, nsResolver, "XAxis", "Value");
            
            { int n = list.Count;
            for (int i = 0; i < n; i++) {
                XPathNavigator itemNav = list[i];
                item.XAxis.Add(ReadMeasureColumnSpecType(itemNav, nsResolver));
            }}
            list = NativeXmlUtility.SelectNodeList(nav, nsResolver, "YAxis", "Value");
            
            { int n = list.Count;
            for (int i = 0; i < n; i++) {
                XPathNavigator itemNav = list[i];
                item.YAxis.Add(ReadMeasureColumnSpecType(itemNav, nsResolver));
            }}
            return item;
        }
        /// <summary>
        /// Reads script settings: the visualization type, language and script text, all as plain
        /// strings with no second argument.
        /// </summary>
        private static ScriptVisualizationSettings ReadScriptVisualizationSettingsType(XPathNavigator nav, IXmlNamespaceResolver nsResolver) {
            if (nav == null) { return null; }
            ScriptVisualizationSettings item = new ScriptVisualizationSettings();
            item.VisualizationType = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "VisualizationType"));
            item.Language = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Language"));
            item.Script = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Script"));
            return item;
        }
        /// <summary>
        /// Reads an additional table: an alias string plus a nested data processing task read from
        /// its own child element.
        /// </summary>
        private static ServiceAdditionalTable ReadServiceAdditionalTableType(XPathNavigator nav, IXmlNamespaceResolver nsResolver) {
            if (nav == null) { return null; }
            ServiceAdditionalTable item = new ServiceAdditionalTable();
            item.Alias = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Alias"));
            item.DataProcessingTask = ReadDataProcessingTaskType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "DataProcessingTask"), nsResolver);
            return item;
        }
        /// <summary>
        /// Reads a single gauge spec: a Value measure list followed by one Label dimension.
        /// </summary>
        private static SingleGaugeVisualizationDataSpec ReadSingleGaugeVisualizationDataSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver) {
            if (nav == null) { return null; }
            SingleGaugeVisualizationDataSpec item = new SingleGaugeVisualizationDataSpec();
            // The wrapper name and item name are both "Value". The two single-value readers below
            // use the same pair.
            List<XPathNavigator> list = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Value", "Value");
             
            for (int i = 0; i < list.Count; i++) {
                XPathNavigator itemNav = list[i];
                item.Value.Add(ReadMeasureColumnSpecType(itemNav, nsResolver));
            }
            item.Label = ReadDimensionColumnSpecType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Label"), nsResolver);
            return item;
        }
        /// <summary>
        /// Only the visualization type string is read for single-row settings.
        /// </summary>
        private static SingleRowVisualizationSettings ReadSingleRowVisualizationSettingsType(XPathNavigator nav, IXmlNamespaceResolver nsResolver) {
            if (nav == null) { return null; }
            SingleRowVisualizationSettings item = new SingleRowVisualizationSettings();
            item.VisualizationType = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "VisualizationType"));
            return item;
        }
        /// <summary>
        /// Reads the shared prologue, then Value measures and a single Category dimension. It
        /// differs from the labels reader only by that Category.
        /// </summary>
        private static SingleValueCategoryVisualizationDataSpec ReadSingleValueCategoryVisualizationDataSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver) {
            if (nav == null) { return null; }
            SingleValueCategoryVisualizationDataSpec item = new SingleValueCategoryVisualizationDataSpec();
            item.AdHocFields = NativeXmlUtility.ReadIntNullable(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "AdHocFields"));
            item.FormatVersion = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FormatVersion"), 0);
            List<XPathNavigator> list = NativeXmlUtility.SelectNodeList(nav, nsResolver, "AdHocExpandedElements", "AdHocExpandedElement");
             
            { int n = list.Count;
            for (int i = 0; i < n; i++) {
                XPathNavigator itemNav = list[i];
                item.AdHocExpandedElements.Add(ReadAdHocExpandedElementType(itemNav, nsResolver));
            }}
             
            list = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Rows", "Row");
             
            { int n = list.Count;
            for (int i = 0; i < n; i++) {
                XPathNavigator itemNav = list[i];
                item.Rows.Add(ReadDimensionColumnSpecType(itemNav, nsResolver));
            }}
            list = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Value", "Value");
             
            { int n = list.Count;
            for (int i = 0; i < n; i++) {
                XPathNavigator itemNav = list[i];
                item.Value.Add(ReadMeasureColumnSpecType(itemNav, nsResolver));
            }}
            item.Category = ReadDimensionColumnSpecType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Category"), nsResolver);
            return item;
        }
        /// <summary>
        /// Same sequence as the category reader above, minus the Category dimension.
        /// </summary>
        private static SingleValueLabelsVisualizationDataSpec ReadSingleValueLabelsVisualizationDataSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver) {
            if (nav == null) { return null; }
            SingleValueLabelsVisualizationDataSpec item = new SingleValueLabelsVisualizationDataSpec();
            item.AdHocFields = NativeXmlUtility.ReadIntNullable(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "AdHocFields"));
            item.FormatVersion = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FormatVersion"), 0);
            List<XPathNavigator> list = NativeXmlUtility.SelectNodeList(nav, nsResolver, "AdHocExpandedElements", "AdHocExpandedElement");
             
            { int n = list.Count;
            for (int i = 0; i < n; i++) {
                XPathNavigator itemNav = list[i];
                item.AdHocExpandedElements.Add(ReadAdHocExpandedElementType(itemNav, nsResolver));
            }}
             
            list = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Rows", "Row");
             
            { int n = list.Count;
            for (int i = 0; i < n; i++) {
                XPathNavigator itemNav = list[i];
                item.Rows.Add(ReadDimensionColumnSpecType(itemNav, nsResolver));
            }}
            list = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Value", "Value");
             
            { int n = list.Count;
            for (int i = 0; i < n; i++) {
                XPathNavigator itemNav = list[i];
                item.Value.Add(ReadMeasureColumnSpecType(itemNav, nsResolver));
            }}
            return item;
        }
        /// <summary>
        /// Reads only the Value list. There is no AdHocFields, FormatVersion, AdHocExpandedElements
        /// or Rows, unlike the labels and category specs.
        /// </summary>
        private static SingleValueVisualizationDataSpec ReadSingleValueVisualizationDataSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver) {
            if (nav == null) { return null; }
            SingleValueVisualizationDataSpec item = new SingleValueVisualizationDataSpec();
            List<XPathNavigator> list = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Value", "Value");
             
            for (int i = 0; i < list.Count; i++) {
                XPathNavigator itemNav = list[i];
                item.Value.Add(ReadMeasureColumnSpecType(itemNav, nsResolver));
            }
            return item;
        }
        /// <summary>
        /// Reads a sparkline data spec: the shared prologue, a Date dimension, Value measures, an
        /// indicator type enum, NumberOfPeriods with 12 as ReadInt's second argument, and
        /// ShowIndicator with true.
        /// </summary>
        private static SparklineVisualizationDataSpec ReadSparklineVisualizationDataSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver) {
            if (nav == null) { return null; }
            SparklineVisualizationDataSpec item = new SparklineVisualizationDataSpec();
            item.AdHocFields = NativeXmlUtility.ReadIntNullable(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "AdHocFields"));
            item.FormatVersion = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FormatVersion"), 0);
            List<XPathNavigator> list = NativeXmlUtility.SelectNodeList(nav, nsResolver, "AdHocExpandedElements", "AdHocExpandedElement");
             
            { int n = list.Count;
            for (int i = 0; i < n; i++) {
                XPathNavigator itemNav = list[i];
                item.AdHocExpandedElements.Add(ReadAdHocExpandedElementType(itemNav, nsResolver));
            }}
             
            list = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Rows", "Row");
             
            { int n = list.Count;
            for (int i = 0; i < n; i++) {
                XPathNavigator itemNav = list[i];
                item.Rows.Add(ReadDimensionColumnSpecType(itemNav, nsResolver));
            }}
            item.Date = ReadDimensionColumnSpecType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Date"), nsResolver);
            list = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Value", "Value");
            
            { int n = list.Count;
            for (int i = 0; i < n; i++) {
                XPathNavigator itemNav = list[i];
                item.Value.Add(ReadMeasureColumnSpecType(itemNav, nsResolver));
            }}
            item.IndicatorType = DashboardEnumDeserialization.ReadIndicatorVisualizationType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "IndicatorType"));
            item.NumberOfPeriods = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "NumberOfPeriods"), 12);
            item.ShowIndicator = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ShowIndicator"), true);
            return item;
        }
        /// <summary>
        /// Reads sparkline settings. It starts exactly like the pivot settings reader (type,
        /// HideGrandTotals, font size, grid style, column styles). It then adds a chart type enum
        /// and three flags with explicit second arguments: true, true and false.
        /// </summary>
        private static SparklineVisualizationSettings ReadSparklineVisualizationSettingsType(XPathNavigator nav, IXmlNamespaceResolver nsResolver) {
            if (nav == null) { return null; }
            SparklineVisualizationSettings item = new SparklineVisualizationSettings();
            item.VisualizationType = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "VisualizationType"));
            item.HideGrandTotals = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "HideGrandTotals"));
            item.FontSize = DashboardEnumDeserialization.ReadFontSizeType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FontSize"));
            item.Style = ReadGridVisualizationStyle(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Style"), nsResolver);
            List<XPathNavigator> list = NativeXmlUtility.SelectNodeList(nav, nsResolver, "VisualizationColumns", "VisualizationColumnStyle");
             
            for (int i = 0; i < list.Count; i++) {
                XPathNavigator itemNav = list[i];
                item.VisualizationColumns.Add(ReadVisualizationColumnStyleType(itemNav, nsResolver));
            }
            item.ChartType = DashboardEnumDeserialization.ReadChartType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ChartType"));
            item.ShowLastTwoValues = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ShowLastTwoValues"), true);
            item.ShowDifference = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ShowDifference"), true);
            item.PositiveIsRed = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "PositiveIsRed"), false);
            return item;
        }
        /// <summary>
        /// Reads a string filter: a filter kind enum, FilterValue items under SelectedValues, a
        /// rule type enum and a single Value string. Both the list and the Value string are read,
        /// so one filter object can carry selected values and a rule value at once.
        /// </summary>
        private static StringFilter ReadStringFilterType(XPathNavigator nav, IXmlNamespaceResolver nsResolver) {
            if (nav == null) { return null; }
            StringFilter item = new StringFilter();
            item.FilterType = DashboardEnumDeserialization.ReadFilterEnumType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FilterType"));
            List<XPathNavigator> list = NativeXmlUtility.SelectNodeList(nav, nsResolver, "SelectedValues", "FilterValue");
             
            for (int i = 0; i < list.Count; i++) {
                XPathNavigator itemNav = list[i];
                item.SelectedValues.Add(ReadFilterValueType(itemNav, nsResolver));
            }
            item.RuleType = DashboardEnumDeserialization.ReadStringRuleType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "RuleType"));
            item.Value = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Value"));
            return item;
        }
        /// <summary>
        /// Dispatches SummarizationBaseField on the four summarization type names from GetXsiType.
        /// Date and Regular go straight to their concrete readers. An unmatched name throws.
        /// </summary>
        private static SummarizationBaseField ReadSummarizationBaseFieldType(XPathNavigator nav, IXmlNamespaceResolver nsResolver) {
            if (nav == null) { return null; }
            string type = NativeXmlUtility.GetXsiType(nav, nsResolver);
            if (type == "SummarizationDateFieldType") { return ReadSummarizationDateFieldType(nav, nsResolver); }
            if (type == "SummarizationDimensionFieldType") { return ReadSummarizationDimensionFieldType(nav, nsResolver); }
            if (type == "SummarizationRegularFieldType") { return ReadSummarizationRegularFieldType(nav, nsResolver); }
            if (type == "SummarizationValueFieldType") { return ReadSummarizationValueFieldType(nav, nsResolver); }
            throw new Exception("Invalid element type: " + type);
        }
        /// <summary>
        /// Reads a date field. FieldName, DrillDownElements, ExpandedItems and SortByField are read
        /// exactly as in ReadSummarizationRegularFieldType. The date field adds an aggregation enum
        /// and a nested date-formatting spec.
        /// </summary>
        private static SummarizationDateField ReadSummarizationDateFieldType(XPathNavigator nav, IXmlNamespaceResolver nsResolver) {
            if (nav == null) { return null; }
            SummarizationDateField item = new SummarizationDateField();
            item.FieldName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FieldName"));
            // DrillDownElements and ExpandedItems are built by ReadArrayOfString from one wrapper
            // node each and assigned whole. The list properties elsewhere in this file are instead
            // filled one item at a time.
            item.DrillDownElements = ReadArrayOfString(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "DrillDownElements"), nsResolver);
            item.ExpandedItems = ReadArrayOfString(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "ExpandedItems"), nsResolver);
            item.SortByField = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "SortByField"));
            item.DateAggregationType = DashboardEnumDeserialization.ReadDateAggregationType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "DateAggregationType"));
            item.DateFormatting = ReadDateFormattingSpecType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "DateFormatting"), nsResolver);
            return item;
        }
        /// <summary>
        /// A narrower dispatcher: only the date and regular field names are accepted, and every
        /// other name, including the value field name the base dispatcher allows, is thrown as
        /// invalid.
        /// </summary>
        private static SummarizationDimensionField ReadSummarizationDimensionFieldType(XPathNavigator nav, IXmlNamespaceResolver nsResolver) {
            if (nav == null) { return null; }
            string type = NativeXmlUtility.GetXsiType(nav, nsResolver);
            if (type == "SummarizationDateFieldType") { return ReadSummarizationDateFieldType(nav, nsResolver); }
            if (type == "SummarizationRegularFieldType") { return ReadSummarizationRegularFieldType(nav, nsResolver); }
            throw new Exception("Invalid element type: " + type);
        }
        /// <summary>
        /// Reads a regular field: just the four reads it shares with the date field, with no
        /// aggregation or formatting.
        /// </summary>
        private static SummarizationRegularField ReadSummarizationRegularFieldType(XPathNavigator nav, IXmlNamespaceResolver nsResolver) {
            if (nav == null) { return null; }
            SummarizationRegularField item = new SummarizationRegularField();
            item.FieldName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FieldName"));
            item.DrillDownElements = ReadArrayOfString(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "DrillDownElements"), nsResolver);
            item.ExpandedItems = ReadArrayOfString(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "ExpandedItems"), nsResolver);
            item.SortByField = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "SortByField"));
            return item;
        }
    }
}
