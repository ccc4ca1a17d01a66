/*
 * Turns dashboard XML into model objects. Each private static Read method takes an XPathNavigator
 * on one element and a namespace resolver, and returns a newly built object, or null when the
 * navigator is null. Scalar children are read by evaluating an XPath on the child's name and
 * converting the result through NativeXmlUtility or DashboardEnumDeserialization. Nested children
 * are selected with SelectSingleNode and passed to their own Read method. Repeated children are
 * gathered with SelectNodeList and appended in list order. Filter, FieldSettings, FormattingSpec
 * and GlobalFilter are resolved from the element's xsi:type, and an unrecognized name throws; the
 * resolver is passed down unchanged so every nested lookup uses the same prefixes.
 */
using System;
using System.Collections.Generic;
using System.Xml;
using System.Xml.XPath;
using Infragistics.Reveal.DataLayer;
using Infragistics.ReportPlus.DashboardModel.Core;
using Infragistics.Reveal.DataLayer.Xml;

namespace Infragistics.ReportPlus.DashboardModel.Xml
{
    public partial class DashboardModelDeserialization
    {
        /// <summary>
        /// Builds a DateTimeFieldSettings from the DateFiscalYearStartMonth and
        /// DisplayInLocalTimeZone children. It is reached through ReadFieldSettingsType when a
        /// Settings element has xsi:type DateTimeFieldSettingsType.
        /// </summary>
        private static DateTimeFieldSettings ReadDateTimeFieldSettingsType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
        {
            // Callers pass the result of SelectSingleNode straight in, so a null navigator returns
            // null instead of throwing, and the owning property is left null.
            if (nav == null)
                return null;
            DateTimeFieldSettings ret = new DateTimeFieldSettings
            {           
                DateFiscalYearStartMonth = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "DateFiscalYearStartMonth", null)),
                DisplayInLocalTimeZone = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "DisplayInLocalTimeZone", null))
            };
            return ret;
        }

        /// <summary>
        /// Reads a DateTimeFilter, reached from ReadFilterType for xsi:type DateTimeFilterType.
        /// FilterType is set in the initializer. The selected values, fiscal-year month, time-zone
        /// flag, date rule, custom range and IncludeToday are then assigned to the same instance.
        /// </summary>
        private static DateTimeFilter ReadDateTimeFilterType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
        {
            if (nav == null)
                return null;
            DateTimeFilter ret = new DateTimeFilter
            {
                FilterType = DashboardEnumDeserialization.ReadFilterEnumType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FilterType", null))
            };
            // Collects the nodes named by the SelectedValues/FilterValue pair. Each one is
            // converted by ReadFilterValueType and appended in list order, so an empty result adds
            // nothing to SelectedValues.
            List<XPathNavigator> selectedValuesSink = NativeXmlUtility.SelectNodeList(nav, nsResolver, "SelectedValues", "FilterValue");
            int selectedValuesSinkCount = selectedValuesSink.Count;
            for (int i = 0; i < selectedValuesSinkCount; i++)
            {
                XPathNavigator fetSelectedValues = selectedValuesSink[i];
                ret.SelectedValues.Add(ReadFilterValueType(fetSelectedValues, nsResolver));
            }
            ret.DateFiscalYearStartMonth = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "DateFiscalYearStartMonth", null));
            ret.DisplayInLocalTimeZone = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "DisplayInLocalTimeZone", null));
            // RuleType is an enum child, parsed by DashboardEnumDeserialization.ReadDateRuleType,
            // like FilterType above.
            ret.RuleType = DashboardEnumDeserialization.ReadDateRuleType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "RuleType", null));
            // CustomDateRange is a nested element rather than text, so it is selected as a node
            // and handed to ReadDateRangeType.
            ret.CustomDateRange = ReadDateRangeType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "CustomDateRange"), nsResolver);
            // IncludeToday passes true as a second argument to ReadBool, while
            // DisplayInLocalTimeZone above uses the one-argument form. The two calls use different
            // overloads, so keep them distinct when editing.
            ret.IncludeToday = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "IncludeToday", null), true);
            return ret;
        }

        /// <summary>
        /// Combines two nested children, SummarizationField and XmlaElement, into one
        /// DimensionColumnSpec. Each is passed to its own reader with whatever SelectSingleNode
        /// returned. ReadFinancialVisualizationDataSpecType uses this for its Rows.
        /// </summary>
        private static DimensionColumnSpec ReadDimensionColumnSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
        {
            if (nav == null)
                return null;
            DimensionColumnSpec ret = new DimensionColumnSpec
            {          
                SummarizationField = ReadSummarizationDimensionFieldType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "SummarizationField"), nsResolver),
                XmlaElement = ReadXmlaDimensionElementType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "XmlaElement"), nsResolver)
            };
            return ret;
        }

        /// <summary>
        /// DIY visualization settings are three plain strings: VisualizationType, Title and Url.
        /// </summary>
        private static DIYVisualizationSettings ReadDIYVisualizationSettingsType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
        {
            if (nav == null)
                return null;
            DIYVisualizationSettings ret = new DIYVisualizationSettings
            {
                VisualizationType = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "VisualizationType", null)),
                Title = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Title", null)),
                Url = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Url", null)),                
            };
            return ret;
        }

        /// <summary>
        /// Reads one selected field of an entities query: Name as text, and Path as a string array
        /// built by ReadArrayOfString from the Path element.
        /// </summary>
        private static EntitiesQueryField ReadEntitiesQueryFieldType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
        {
            if (nav == null)
                return null;
            EntitiesQueryField ret = new EntitiesQueryField
            {            
                Name = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Name", null)),
                Path = ReadArrayOfString(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Path"), nsResolver)
            };
            return ret;
        }

        /// <summary>
        /// An EntitiesQuery is only a list of fields, each read by ReadEntitiesQueryFieldType.
        /// </summary>
        private static EntitiesQuery ReadEntitiesQueryType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
        {
            if (nav == null)
                return null;
            EntitiesQuery ret = new EntitiesQuery();
            // SelectNodeList is called with only the SelectedField name and null as the item name,
            // unlike the wrapper/item pairs used elsewhere in this class.
            List<XPathNavigator> selectedFieldsSink = NativeXmlUtility.SelectNodeList(nav, nsResolver, "SelectedField", null);
            int selectedFieldsSinkCount = selectedFieldsSink.Count;
            for (int i = 0; i < selectedFieldsSinkCount; i++)
            {
                XPathNavigator fetSelectedFields = selectedFieldsSink[i];
                ret.SelectedFields.Add(ReadEntitiesQueryFieldType(fetSelectedFields, nsResolver));
            }

            return ret;
        }

        /// <summary>
        /// An ExcelRange holds four integers, LocationX/LengthX and LocationY/LengthY, each read
        /// with the one-argument ReadInt.
        /// </summary>
        private static ExcelRange ReadExcelRangeType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
        {
            if (nav == null)
                return null;
            ExcelRange ret = new ExcelRange
            {   
                LocationX = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "LocationX", null)),
                LengthX = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "LengthX", null)),
                LocationY = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "LocationY", null)),
                LengthY = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "LengthY", null))
            };
            return ret;
        }

        /// <summary>
        /// A field binding source carries a single FieldName string.
        /// </summary>
        private static FieldBindingSource ReadFieldBindingSourceType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
        {
            if (nav == null)
                return null;
            FieldBindingSource ret = new FieldBindingSource
            {       
                FieldName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FieldName", null))
            };
            return ret;
        }

        /// <summary>
        /// Resolves the abstract FieldSettings from xsi:type. DateTimeFieldSettingsType is the only
        /// accepted value, so any other value GetXsiType returns, including null, raises the
        /// exception below.
        /// </summary>
        private static FieldSettings ReadFieldSettingsType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
        {
            if (nav == null)
                return null;
            string xsiType = NativeXmlUtility.GetXsiType(nav, nsResolver);
            if (xsiType == "DateTimeFieldSettingsType")
                return ReadDateTimeFieldSettingsType(nav, nsResolver);
            // The plain Exception names the offending type; for example an element typed
            // NumberFieldSettingsType gives "Invalid element type: NumberFieldSettingsType". It
            // propagates out of ReadFieldType and aborts the whole Field.
            throw new Exception("Invalid element type: " + xsiType);
        }

        /// <summary>
        /// Reads a Field column in three stages: scalar text, enum and flag children; then four
        /// nested objects (Filter, Formatting, ConditionalFormatting, Settings); then a name/value
        /// property bag. Filter, Formatting and Settings go through xsi:type dispatchers that throw
        /// on unknown names, so one bad nested element fails the whole field.
        /// </summary>
        private static Field ReadFieldType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
        {
            if (nav == null)
                return null;
            Field ret = new Field();
            ret.FieldName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FieldName", null));
            ret.FieldLabel = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FieldLabel", null));
            // FieldType is an enum child parsed by DashboardEnumDeserialization.ReadDataType;
            // Sorting below follows the same pattern with ReadSortingType.
            ret.FieldType = DashboardEnumDeserialization.ReadDataType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FieldType", null));
            ret.IsHidden = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "IsHidden", null));
            ret.IsCalculated = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "IsCalculated", null));
            ret.Expression = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Expression", null));
            ret.Sorting = DashboardEnumDeserialization.ReadSortingType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Sorting", null));
            ret.Filter = ReadFilterType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Filter"), nsResolver);
            ret.Formatting = ReadFormattingSpecType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Formatting"), nsResolver);
            ret.ConditionalFormatting = ReadConditionalFormattingSpecType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "ConditionalFormatting"), nsResolver);
            // Settings goes through ReadFieldSettingsType, which accepts only the date-time
            // settings type.
            ret.Settings = ReadFieldSettingsType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Settings"), nsResolver);
            ret.TableAlias = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "TableAlias", null));
            // Each item of the Properties/Property pair contributes one entry to ret.Properties,
            // keyed by its Name child, with its Value element decoded by ReadObjectInDictionary.
            List<XPathNavigator> PropertiesSink = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Properties", "Property");                       
            int PropertiesSinkCount = PropertiesSink.Count;
            for (int i = 0; i < PropertiesSinkCount; i++)
            {
                XPathNavigator fetProperties = PropertiesSink[i];
                string key = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(fetProperties, nsResolver, "Name", null));
                XPathNavigator value = NativeXmlUtility.SelectSingleNode(fetProperties, nsResolver, "Value");
                // An entry is skipped without error when either the name or the Value node comes
                // back null. For example, a Property with Name "Color" but no Value child adds
                // nothing.
                if (key != null && value != null)
                    ReadObjectInDictionary(ret.Properties, key, value, nsResolver);
            }               
            return ret;
        }

        /// <summary>
        /// Picks the concrete Filter reader from xsi:type among six names: DateTime, Number,
        /// String, Time, XmlaDate and XmlaRegular filter types. The comparisons are exact,
        /// case-sensitive string matches, so "NumberFilterType" goes to ReadNumberFilterType while
        /// "numberFilterType" falls through to the exception.
        /// </summary>
        private static Filter ReadFilterType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
        {
            if (nav == null)
                return null;
            string xsiType = NativeXmlUtility.GetXsiType(nav, nsResolver);
            if (xsiType == "DateTimeFilterType")
                return ReadDateTimeFilterType(nav, nsResolver);
            if (xsiType == "NumberFilterType")
                return ReadNumberFilterType(nav, nsResolver);
            if (xsiType == "StringFilterType")
                return ReadStringFilterType(nav, nsResolver);
            if (xsiType == "TimeFilterType")
                return ReadTimeFilterType(nav, nsResolver);
            if (xsiType == "XmlaDateFilterType")
                return ReadXmlaDateFilterType(nav, nsResolver);
            if (xsiType == "XmlaRegularFilterType")
                return ReadXmlaRegularFilterType(nav, nsResolver);
            // Reached for any unmatched xsi:type, including null. The exception leaves the
            // enclosing reader, such as ReadFieldType, without a result.
            throw new Exception("Invalid element type: " + xsiType);
        }

        /// <summary>
        /// A FilterValue pairs a Name string with a Value of any kind, which ReadObject decodes
        /// from the Value element. These fill DateTimeFilter.SelectedValues.
        /// </summary>
        private static FilterValue ReadFilterValueType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
        {
            if (nav == null)
                return null;
            FilterValue ret = new FilterValue
            {             
                Name = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Name", null)),
                Value = ReadObject(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Value"), nsResolver)
            };
            return ret;
        }

        /// <summary>
        /// Financial settings hold four column-name strings, for open, high, low and close.
        /// </summary>
        private static FinancialSettings ReadFinancialSettingsType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
        {
            if (nav == null)
                return null;
            FinancialSettings ret = new FinancialSettings
            {
                FinancialOpenField = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FinancialOpenField", null)),
                FinancialHighField = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FinancialHighField", null)),
                FinancialLowField = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FinancialLowField", null)),
                FinancialCloseField = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FinancialCloseField", null))
          
            };
            return ret;
        }

        /// <summary>
        /// Builds the financial data spec. Two scalar values come first, then six lists filled in
        /// order: ad hoc expanded elements, Rows as dimension specs, and Open, High, Low and Close
        /// as measure specs.
        /// </summary>
        private static FinancialVisualizationDataSpec ReadFinancialVisualizationDataSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
        {
            if (nav == null)
                return null;

            FinancialVisualizationDataSpec retValue = new FinancialVisualizationDataSpec();

            // AdHocFields uses ReadIntNullable and so can stay null. FormatVersion uses ReadInt
            // with 0 as its second argument.
            retValue.AdHocFields = NativeXmlUtility.ReadIntNullable(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "AdHocFields", null));
            retValue.FormatVersion = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FormatVersion", null), 0);

            // Each AdHocExpandedElement under AdHocExpandedElements is read by
            // ReadAdHocExpandedElementType and appended in list order.
            List<XPathNavigator> AdHocExpandedElementsSink = NativeXmlUtility.SelectNodeList(nav, nsResolver, "AdHocExpandedElements", "AdHocExpandedElement");            
            int AdHocExpandedElementsSinkCount = AdHocExpandedElementsSink.Count;
            for (int i = 0; i < AdHocExpandedElementsSinkCount; i++)
            {
                XPathNavigator fetAdHocExpandedElements = AdHocExpandedElementsSink[i];
                retValue.AdHocExpandedElements.Add(ReadAdHocExpandedElementType(fetAdHocExpandedElements, nsResolver));
            }
            // Rows are Row items read as DimensionColumnSpec through ReadDimensionColumnSpecType
            // above.
            List<XPathNavigator> RowsSink = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Rows", "Row");            
            int RowsSinkCount = RowsSink.Count;
            for (int i = 0; i < RowsSinkCount; i++)
            {
                XPathNavigator fetRows = RowsSink[i];
                retValue.Rows.Add(ReadDimensionColumnSpecType(fetRows, nsResolver));
            }
            // Open, High, Low and Close each take the Value items under their own wrapper and read
            // them with ReadMeasureColumnSpecType. The four loops are independent, and no length
            // comparison is made, so lists of different lengths are kept as read.
            List<XPathNavigator> OpenSink = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Open", "Value");            
            int OpenSinkCount = OpenSink.Count;
            for (int i = 0; i < OpenSinkCount; i++)
            {
                XPathNavigator fetOpen = OpenSink[i];
                retValue.Open.Add(ReadMeasureColumnSpecType(fetOpen, nsResolver));
            }
            List<XPathNavigator> HighSink = NativeXmlUtility.SelectNodeList(nav, nsResolver, "High", "Value");            
            int HighSinkCount = HighSink.Count;
            for (int i = 0; i < HighSinkCount; i++)
            {
                XPathNavigator fetHigh = HighSink[i];
                retValue.High.Add(ReadMeasureColumnSpecType(fetHigh, nsResolver));
            }
            List<XPathNavigator> LowSink = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Low", "Value");            
            int LowSinkCount = LowSink.Count;
            for (int i = 0; i < LowSinkCount; i++)
            {
                XPathNavigator fetLow = LowSink[i];
                retValue.Low.Add(ReadMeasureColumnSpecType(fetLow, nsResolver));
            }
            List<XPathNavigator> CloseSink = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Close", "Value");            
            int CloseSinkCount = CloseSink.Count;
            for (int i = 0; i < CloseSinkCount; i++)
            {
                XPathNavigator fetClose = CloseSink[i];
                retValue.Close.Add(ReadMeasureColumnSpecType(fetClose, nsResolver));
            }
            
            return retValue;
        }

        /// <summary>
        /// Forecast settings pass 12 as the second ReadInt argument for both PeriodsToForecast and
        /// SeasonLength. PeriodType is parsed as a date aggregation enum, and IncludeBounds uses
        /// the one-argument ReadBool.
        /// </summary>
        private static ForecastingTransformation ReadForecastingTransformationType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
        {
            if (nav == null)
                return null;
            ForecastingTransformation ret = new ForecastingTransformation
            {     
                PeriodsToForecast = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "PeriodsToForecast", null), 12),
                SeasonLength = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "SeasonLength", null), 12),
                PeriodType = DashboardEnumDeserialization.ReadDateAggregationType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "PeriodType", null)),
                IncludeBounds = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "IncludeBounds", null))
            };
            return ret;
        }

        /// <summary>
        /// Resolves a FormattingSpec to the date or number formatting reader. Any other xsi:type
        /// throws, which also fails the Field read that called this for its Formatting child.
        /// </summary>
        private static FormattingSpec ReadFormattingSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
        {
            if (nav == null)
                return null;
            string xsiType = NativeXmlUtility.GetXsiType(nav, nsResolver);
            if (xsiType == "DateFormattingSpecType")
                return ReadDateFormattingSpecType(nav, nsResolver);
            if (xsiType == "NumberFormattingSpecType")
                return ReadNumberFormattingSpecType(nav, nsResolver);
            throw new Exception("Invalid element type: " + xsiType);
        }

        /// <summary>
        /// A gauge band has three enum children: Type, Color and Shape. Value is read with
        /// ReadDoubleNullable, so a band can carry no numeric value.
        /// </summary>
        private static GaugeBand ReadGaugeBandType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
        {
            if (nav == null)
                return null;
            GaugeBand ret = new GaugeBand
            {
                Type = DashboardEnumDeserialization.ReadBandType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Type", null)),
                Color = DashboardEnumDeserialization.ReadBandColorType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Color", null)),
                Value = NativeXmlUtility.ReadDoubleNullable(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Value", null)),
                Shape = DashboardEnumDeserialization.ReadShapeType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Shape", null))
            };            
            return ret;
        }

        /// <summary>
        /// Gauge settings read Minimum and Maximum as nested bound elements through ReadBoundType.
        /// The GaugeBand elements are then gathered into GaugeBands, followed by the three column
        /// names and a formatting flag.
        /// </summary>
        private static GaugeVisualizationSettings ReadGaugeVisualizationSettingsType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
        {
            if (nav == null)
                return null;
            GaugeVisualizationSettings ret = new GaugeVisualizationSettings();
            ret.VisualizationType = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "VisualizationType", null));
            ret.ViewType = DashboardEnumDeserialization.ReadGaugeViewType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ViewType", null));
            ret.Minimum = ReadBoundType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Minimum"), nsResolver);
            ret.Maximum = ReadBoundType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Maximum"), nsResolver);
            // GaugeBand elements are selected with a null item name and appended in list order
            // through ReadGaugeBandType.
            List<XPathNavigator> GaugeBandSink = NativeXmlUtility.SelectNodeList(nav, nsResolver, "GaugeBand", null);            
            int GaugeBandSinkCount = GaugeBandSink.Count;
            for (int i = 0; i < GaugeBandSinkCount; i++)
            {
                XPathNavigator fetGaugeBand = GaugeBandSink[i];
                ret.GaugeBands.Add(ReadGaugeBandType(fetGaugeBand, nsResolver));
            }
            ret.ValueColumnName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ValueColumnName", null));
            ret.LabelColumnName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "LabelColumnName", null));
            ret.TargetColumnName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "TargetColumnName", null));
            // SingleValueFormattingEnabled passes true as the second ReadBool argument; the other
            // flags in this method use the one-argument form.
            ret.SingleValueFormattingEnabled = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "SingleValueFormattingEnabled", null), true);
            return ret;
        }

        /// <summary>
        /// Base geo map settings: ShowLegends passes true to ReadBool, Region is text, and
        /// ColorIndex is read with ReadIntNullable so it may stay null.
        /// </summary>
        private static GeoMapBaseVisualizationSettings ReadGeoMapBaseVisualizationSettingsType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
        {
            if (nav == null)
                return null;
            GeoMapBaseVisualizationSettings ret = new GeoMapBaseVisualizationSettings
            {
                VisualizationType = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "VisualizationType", null)),
                ShowLegends = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ShowLegends", null), true),
                Region = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Region", null)),
                ColorIndex = NativeXmlUtility.ReadIntNullable(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ColorIndex", null)),               
            };
            return ret;
        }

        /// <summary>
        /// Reads one selected item of a global filter. Each FieldValue element becomes an entry in
        /// FieldValues, keyed by its FieldName child. ExpansionPath is read as a string array.
        /// </summary>
        private static GlobalFilterSelectedItem ReadGlobalFilterSelectedItemType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
        {
            if (nav == null)
                return null;
            GlobalFilterSelectedItem ret = new GlobalFilterSelectedItem();
            List<XPathNavigator> fieldValuesSink = NativeXmlUtility.SelectNodeList(nav, nsResolver, "FieldValue", null);            
            int fieldValuesSinkCount = fieldValuesSink.Count;
            for (int i = 0; i < fieldValuesSinkCount; i++)
            {
                XPathNavigator fetFieldValues = fieldValuesSink[i];
                string key = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(fetFieldValues, nsResolver, "FieldName", null));
                XPathNavigator value = NativeXmlUtility.SelectSingleNode(fetFieldValues, nsResolver, "Value");
                // As in ReadFieldType, an entry is dropped without error when its FieldName or
                // Value lookup is null. Its Value is decoded by ReadObjectInDictionary.
                if (key != null && value != null)
                    ReadObjectInDictionary(ret.FieldValues, key, value, nsResolver);
            }  
            ret.ExpansionPath = ReadArrayOfString(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "ExpansionPath"), nsResolver);
            return ret;
        }

        /// <summary>
        /// Resolves a GlobalFilter from xsi:type among eight names: ad hoc hierarchy, data-source
        /// based, date, hierarchical, parameter-based hierarchy, parent-child hierarchy, tabular
        /// and XMLA. Any other value, including null, throws.
        /// </summary>
        private static GlobalFilter ReadGlobalFilterType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
        {
            if (nav == null)
                return null;
            string xsiType = NativeXmlUtility.GetXsiType(nav, nsResolver);
            if (xsiType == "AdHocHierarchyGlobalFilterType")
                return ReadAdHocHierarchyGlobalFilterType(nav, nsResolver);
            if (xsiType == "DataSourceBasedGlobalFilterType")
                return ReadDataSourceBasedGlobalFilterType(nav, nsResolver);
            if (xsiType == "DateGlobalFilterType")
                return ReadDateGlobalFilterType(nav, nsResolver);
            if (xsiType == "HierarchicalGlobalFilterType")
                return ReadHierarchicalGlobalFilterType(nav, nsResolver);
            if (xsiType == "ParameterBasedHierarchyGlobalFilterType")
                return ReadParameterBasedHierarchyGlobalFilterType(nav, nsResolver);
            if (xsiType == "ParentChildHierarchyGlobalFilterType")
                return ReadParentChildHierarchyGlobalFilterType(nav, nsResolver);
            if (xsiType == "TabularGlobalFilterType")
                return ReadTabularGlobalFilterType(nav, nsResolver);
            if (xsiType == "XmlaGlobalFilterType")
                return ReadXmlaGlobalFilterType(nav, nsResolver);
            throw new Exception("Invalid element type: " + xsiType);
        }

        /// <summary>
        /// A global variable binding target holds only the variable's name as a string.
        /// </summary>
        private static GlobalVariableBindingTarget ReadGlobalVariableBindingTargetType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
        {
            if (nav == null)
                return null;
            GlobalVariableBindingTarget ret = new GlobalVariableBindingTarget
            {          
                GlobalVariableName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "GlobalVariableName", null))
            };
            return ret;
        }

        /// <summary>
        /// A global variable is read as Name, IsHidden, an enum Type and a Value decoded by
        /// ReadObject. Type and Value are read independently, and no check ties one to the other.
        /// </summary>
        private static GlobalVariable ReadGlobalVariableType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
        {
            if (nav == null)
                return null;
            GlobalVariable ret = new GlobalVariable
            {             
                Name = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Name", null)),
                IsHidden = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "IsHidden", null)),
                Type = DashboardEnumDeserialization.ReadGlobalVariableValueType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Type", null)),
                Value = ReadObject(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Value"), nsResolver)
            };
            return ret;
        }

        /// <summary>
        /// The grid data spec is only a list: each Column item under Columns is read by
        /// ReadTabularColumnSpecType and appended in list order.
        /// </summary>
        private static GridVisualizationDataSpec ReadGridVisualizationDataSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
        {
            if (nav == null)
                return null;

            GridVisualizationDataSpec retValue = new GridVisualizationDataSpec();

            List<XPathNavigator> ColumnsSink = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Columns", "Column");            
            int ColumnsSinkCount = ColumnsSink.Count;
            for (int i = 0; i < ColumnsSinkCount; i++)
            {
                XPathNavigator fetColumns = ColumnsSink[i];
                retValue.Columns.Add(ReadTabularColumnSpecType(fetColumns, nsResolver));
            }
            
            return retValue;
        }

        /// <summary>
        /// Grid settings read the visualization type, the HideGrandTotals flag, a FontSize enum and
        /// a nested Style. Then each VisualizationColumnStyle under VisualizationColumns is read
        /// and appended to VisualizationColumns.
        /// </summary>
        private static GridVisualizationSettings ReadGridVisualizationSettingsType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
        {
            if (nav == null)
                return null;
            GridVisualizationSettings ret = new GridVisualizationSettings();
            ret.VisualizationType = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "VisualizationType", null));
            ret.HideGrandTotals = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "HideGrandTotals", null));
            ret.FontSize = DashboardEnumDeserialization.ReadFontSizeType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FontSize", null));
            ret.Style = ReadGridVisualizationStyle(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Style"), nsResolver);
            List<XPathNavigator> VisualizationColumnsSink = NativeXmlUtility.SelectNodeList(nav, nsResolver, "VisualizationColumns", "VisualizationColumnStyle");            
            int VisualizationColumnsSinkCount = VisualizationColumnsSink.Count;
            for (int i = 0; i < VisualizationColumnsSinkCount; i++)
            {
                XPathNavigator fetVisualizationColumns = VisualizationColumnsSink[i];
                ret.VisualizationColumns.Add(ReadVisualizationColumnStyleType(fetVisualizationColumns, nsResolver));
            }
            return ret;
        }

        /// <summary>
        /// Grid style reads the FixedLeftColumns flag and three alignments. Text, numeric and date
        /// alignment all use the same ReadTextAlignment parser, so they share one set of accepted
        /// values.
        /// </summary>
        private static GridVisualizationStyle ReadGridVisualizationStyle(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
        {
            if (nav == null)
                return null;
            GridVisualizationStyle ret = new GridVisualizationStyle
            {
                FixedLeftColumns = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FixedLeftColumns", null)),
                TextAlignment = DashboardEnumDeserialization.ReadTextAlignment(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "TextAlignment", null)),
                NumericAlignment = DashboardEnumDeserialization.ReadTextAlignment(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "NumericAlignment", null)),
                DateAlignment = DashboardEnumDeserialization.ReadTextAlignment(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "DateAlignment", null))
            };
            return ret;
        }

        /// <summary>
        /// Heat map layer flags: PinsLayerEnabled passes true and HeatMapLayerEnabled passes false
        /// as the second ReadBool argument.
        /// </summary>
        private static HeatMapLayersSettings ReadHeatMapLayersSettingsType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
        {
            if (nav == null)
                return null;
            HeatMapLayersSettings ret = new HeatMapLayersSettings
            {                
                PinsLayerEnabled = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "PinsLayerEnabled", null), true),
                HeatMapLayerEnabled = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "HeatMapLayerEnabled", null), false)
            };
            return ret;
        }

        /// <summary>
        /// Heat map settings set ten properties. Seven are plain strings: the visualization type,
        /// five column names and DisplayValueColor, which stays as raw text. MapType and
        /// LocationType are enums, and Layers is a nested element read by
        /// ReadHeatMapLayersSettingsType.
        /// </summary>
        private static HeatMapVisualizationSettings ReadHeatMapVisualizationSettingsType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
        {
            if (nav == null)
                return null;
            HeatMapVisualizationSettings ret = new HeatMapVisualizationSettings
            {
                VisualizationType = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "VisualizationType", null)),
                MapType = DashboardEnumDeserialization.ReadMapVisualizationType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "MapType", null)),
                LatitudeColumnName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "LatitudeColumnName", null)),
                LongitudeColumnName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "LongitudeColumnName", null)),
                LatitudeLongitudeColumnName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "LatitudeLongitudeColumnName", null)),
                DisplayColumnName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "DisplayColumnName", null)),
                DisplayValueColumnName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "DisplayValueColumnName", null)),
                DisplayValueColor = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "DisplayValueColor", null)),
                LocationType = DashboardEnumDeserialization.ReadHeatMapLocationType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "LocationType", null)),
                Layers = ReadHeatMapLayersSettingsType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Layers"), nsResolver)
            };


            return ret;
        }

        /// <summary>
        /// Reads a hierarchical global filter, reached from ReadGlobalFilterType. It fills Id,
        /// Title and the selection flags, then the selected items, the DataSpec via
        /// ReadTabularDataSpecType, and SelectedFieldName.
        /// </summary>
        private static HierarchicalGlobalFilter ReadHierarchicalGlobalFilterType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
        {
            if (nav == null)
                return null;
            HierarchicalGlobalFilter ret = new HierarchicalGlobalFilter();

            ret.Id = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Id", null));
            ret.Title = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Title", null));
            ret.IsDynamic = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "IsDynamic", null));
            ret.AllowMultipleSelection = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "AllowMultipleSelection", null));
            ret.AllowEmptySelection = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "AllowEmptySelection", null));
            // SortByLabel passes true to ReadBool, while IsDynamic and the two AllowSelection
            // flags above use the one-argument form.
            ret.SortByLabel = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "SortByLabel", null), true);
            // SelectedItem elements are selected with a null item name. Each is read by
            // ReadGlobalFilterSelectedItemType and appended in list order.
            List<XPathNavigator> selectedItemsSink = NativeXmlUtility.SelectNodeList(nav, nsResolver, "SelectedItem", null);
            int selectedItemsSinkCount = selectedItemsSink.Count;
            for (int i = 0; i < selectedItemsSinkCount; i++)
            {
                XPathNavigator fetSelectedItems = selectedItemsSink[i];
                ret.SelectedItems.Add(ReadGlobalFilterSelectedItemType(fetSelectedItems, nsResolver));
            }
            ret.DataSpec = ReadTabularDataSpecType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "DataSpec"), nsResolver);
            ret.SelectedFieldName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "SelectedFieldName", null));
            return ret;
        }
    }
}
