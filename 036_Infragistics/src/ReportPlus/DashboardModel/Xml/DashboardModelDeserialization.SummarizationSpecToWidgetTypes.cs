/*
 * Turns XPath navigator positions over a dashboard XML document into model objects, with one
 * static reader per element type, from summarization and tabular specs through time series and
 * tree map specs up to the widget. Each reader returns null for a null navigator, so a reader fed
 * from NativeXmlUtility.SelectSingleNode leaves the property null when that child element is
 * absent. Scalars come from EvaluateXPath text passed to NativeXmlUtility or
 * DashboardEnumDeserialization converters, and child objects come from the matching reader. Lists
 * come from SelectNodeList loops that append items in the order returned. ReadWidgetType sits at
 * the top, and its two visualization reads pick a concrete subtype from the xsi:type name or
 * throw.
 */
using System;
using System.Collections.Generic;
using System.Xml;
using System.Xml.Serialization;
using System.Xml.XPath;
using System.Linq;

using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics.ReportPlus.DashboardModel.Xml
{
    public partial class DashboardModelDeserialization
    {
		/// <summary>
		/// Builds a SummarizationSpec from the two grand-total flags and the ad hoc field count,
		/// then fills four lists. Rows and Columns both hold SummarizationField items and go
		/// through the same dimension reader, so only the wrapper element decides which axis a
		/// field lands on.
		/// </summary>
		private static SummarizationSpec ReadSummarizationSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}
			SummarizationSpec o = new SummarizationSpec();
			// ReadBool is called here with no second argument, unlike SortByLabel, ShowValues and
			// ShowLegend further down, which pass true.
			o.HideGrandTotalRow = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "HideGrandTotalRow", null));
			o.HideGrandTotalCol = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "HideGrandTotalCol", null));
			// AdHocFields is read as a nullable int, so unlike the plain int fields it has a null
			// state.
			o.AdHocFields = NativeXmlUtility.ReadIntNullable(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "AdHocFields", null));
			List<XPathNavigator> Rows = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Rows", "SummarizationField");
			// The count is cached in i0 and items are added by index, which keeps the order of the
			// returned list. The Rows collection must already exist on the new object, since Add
			// is called on it directly.
			for (int i0 = Rows.Count, j0 = 0; j0 < i0; j0++)
			{
				XPathNavigator e0 = Rows[j0];
				o.Rows.Add(ReadSummarizationDimensionFieldType(e0, nsResolver));
			}
			List<XPathNavigator> Columns = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Columns", "SummarizationField");
			for (int i1 = Columns.Count, j1 = 0; j1 < i1; j1++)
			{
				XPathNavigator e1 = Columns[j1];
				o.Columns.Add(ReadSummarizationDimensionFieldType(e1, nsResolver));
			}
			// Values use a different item name, SummarizationValueField, and a separate reader
			// that also pulls formatting, conditional formatting and a filter.
			List<XPathNavigator> Values = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Values", "SummarizationValueField");
			for (int i2 = Values.Count, j2 = 0; j2 < i2; j2++)
			{
				XPathNavigator e2 = Values[j2];
				o.Values.Add(ReadSummarizationValueFieldType(e2, nsResolver));
			}
			// Expanded elements are read last into their own list. The time series and tree map
			// specs call the same reader for the same wrapper and item names.
			List<XPathNavigator> AdHocExpandedElements = NativeXmlUtility.SelectNodeList(nav, nsResolver, "AdHocExpandedElements", "AdHocExpandedElement");
			for (int i3 = AdHocExpandedElements.Count, j3 = 0; j3 < i3; j3++)
			{
				XPathNavigator e3 = AdHocExpandedElements[j3];
				o.AdHocExpandedElements.Add(ReadAdHocExpandedElementType(e3, nsResolver));
			}
			return o;
		}

		/// <summary>
		/// Maps one value field. The initializer assigns properties in the order written. The three
		/// nested objects come from single child elements and are null when the child is absent,
		/// because each nested reader returns null for a null navigator.
		/// </summary>
		private static SummarizationValueField ReadSummarizationValueFieldType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}
			return new SummarizationValueField
			{
				FieldName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FieldName", null)),
				FieldLabel = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FieldLabel", null)),
				IsHidden = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "IsHidden", null)),
				AggregationType = DashboardEnumDeserialization.ReadAggregationType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "AggregationType", null)),
				Sorting = DashboardEnumDeserialization.ReadSortingType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Sorting", null)),
				IsCalculated = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "IsCalculated", null)),
				Expression = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Expression", null)),
				Formatting = ReadFormattingSpecType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Formatting"), nsResolver),
				ConditionalFormatting = ReadConditionalFormattingSpecType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "ConditionalFormatting"), nsResolver),
				Filter = ReadFilterType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Filter"), nsResolver),
			};
		}

		/// <summary>
		/// Reads only FieldName, and any other content of the element is ignored.
		/// </summary>
		private static TabularColumnSpec ReadTabularColumnSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}
			return new TabularColumnSpec
			{
				FieldName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FieldName", null)),
			};
		}

		/// <summary>
		/// Reads the tabular data spec: data source item, expiration, bindings, transposition flag,
		/// field lists, quick filters, the nested SummarizationSpec and two kinds of additional
		/// tables. ReadTabularGlobalFilterType calls it for its DataSpec child.
		/// </summary>
		private static TabularDataSpec ReadTabularDataSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}
			TabularDataSpec o = new TabularDataSpec();
			o.DataSourceItem = ReadBaseDataSourceItemType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "DataSourceItem"), nsResolver);
			// The value passed to ReadInt after the evaluated text works out to 1440.
			// TimeSpan.FromMinutes(1440) is one day, its TotalMinutes is 1440.0, and the cast
			// gives 1440. TextBoxDataSpec repeats the same expression, so a change here should be
			// mirrored there.
			o.Expiration = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Expiration", null), (int)TimeSpan.FromMinutes((Double)1440).TotalMinutes);
			o.Bindings = ReadDataSpecBindingsType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Bindings"), nsResolver);
			o.IsTransposed = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "IsTransposed", null));
			// Fields and TransposedFields share the Field item name and ReadFieldType, so only the
			// wrapper element separates them.
			List<XPathNavigator> Fields = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Fields", "Field");
			for (int i0 = Fields.Count, j0 = 0; j0 < i0; j0++)
			{
				XPathNavigator e0 = Fields[j0];
				o.Fields.Add(ReadFieldType(e0, nsResolver));
			}
			List<XPathNavigator> TransposedFields = NativeXmlUtility.SelectNodeList(nav, nsResolver, "TransposedFields", "Field");
			for (int i1 = TransposedFields.Count, j1 = 0; j1 < i1; j1++)
			{
				XPathNavigator e1 = TransposedFields[j1];
				o.TransposedFields.Add(ReadFieldType(e1, nsResolver));
			}
			List<XPathNavigator> QuickFilters = NativeXmlUtility.SelectNodeList(nav, nsResolver, "QuickFilters", "QuickFilter");
			for (int i2 = QuickFilters.Count, j2 = 0; j2 < i2; j2++)
			{
				XPathNavigator e2 = QuickFilters[j2];
				o.QuickFilters.Add(ReadQuickFilterType(e2, nsResolver));
			}
			// The summarization spec stays null when there is no SummarizationSpec child.
			o.SummarizationSpec = ReadSummarizationSpecType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "SummarizationSpec"), nsResolver);
			// Unlike the wrapped lists above, these two calls pass null as the item name and give
			// the repeated element's own name as the first argument.
			List<XPathNavigator> AdditionalTables = NativeXmlUtility.SelectNodeList(nav, nsResolver, "AdditionalTable", null);
			for (int i3 = AdditionalTables.Count, j3 = 0; j3 < i3; j3++)
			{
				XPathNavigator e3 = AdditionalTables[j3];
				o.AdditionalTables.Add(ReadAdditionalTableType(e3, nsResolver));
			}
			List<XPathNavigator> ServiceAdditionalTables = NativeXmlUtility.SelectNodeList(nav, nsResolver, "ServiceAdditionalTable", null);
			for (int i4 = ServiceAdditionalTables.Count, j4 = 0; j4 < i4; j4++)
			{
				XPathNavigator e4 = ServiceAdditionalTables[j4];
				o.ServiceAdditionalTables.Add(ReadServiceAdditionalTableType(e4, nsResolver));
			}
			return o;
		}

		/// <summary>
		/// Reads a global filter. SortByLabel passes true as the second argument to ReadBool, while
		/// the other flags pass none. SelectedItem elements are read through a call that passes
		/// null as the item name, like AdditionalTable.
		/// </summary>
		private static TabularGlobalFilter ReadTabularGlobalFilterType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}
			TabularGlobalFilter o = new TabularGlobalFilter();
			o.Id = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Id", null));
			o.Title = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Title", null));
			o.IsDynamic = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "IsDynamic", null));
			o.AllowMultipleSelection = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "AllowMultipleSelection", null));
			o.AllowEmptySelection = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "AllowEmptySelection", null));
			o.SortByLabel = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "SortByLabel", null), true);
			List<XPathNavigator> SelectedItems = NativeXmlUtility.SelectNodeList(nav, nsResolver, "SelectedItem", null);
			for (int i0 = SelectedItems.Count, j0 = 0; j0 < i0; j0++)
			{
				XPathNavigator e0 = SelectedItems[j0];
				o.SelectedItems.Add(ReadGlobalFilterSelectedItemType(e0, nsResolver));
			}
			// The DataSpec child goes through ReadTabularDataSpecType, so a filter's data spec can
			// carry its own summarization spec and additional tables.
			o.DataSpec = ReadTabularDataSpecType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "DataSpec"), nsResolver);
			o.SelectedFieldName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "SelectedFieldName", null));
			return o;
		}

		/// <summary>
		/// Uses the same data source, expiration and bindings reads as the tabular spec, then adds
		/// text, font size and alignment. Font size and alignment go through
		/// DashboardEnumDeserialization.
		/// </summary>
		private static TextBoxDataSpec ReadTextBoxDataSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}
			return new TextBoxDataSpec
			{
				DataSourceItem = ReadBaseDataSourceItemType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "DataSourceItem"), nsResolver),
				Expiration = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Expiration", null), (int)TimeSpan.FromMinutes((Double)1440).TotalMinutes),
				Bindings = ReadDataSpecBindingsType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Bindings"), nsResolver),
				Text = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Text", null)),
				FontSize = DashboardEnumDeserialization.ReadFontSizeType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FontSize", null)),
				Alignment = DashboardEnumDeserialization.ReadTextAlignment(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Alignment", null)),
			};
		}

		/// <summary>
		/// Reads only the VisualizationType string.
		/// </summary>
		private static TextBoxVisualizationSettings ReadTextBoxVisualizationSettingsType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}
			return new TextBoxVisualizationSettings
			{
				VisualizationType = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "VisualizationType", null)),
			};
		}

		/// <summary>
		/// Reads a time filter: the filter kind, the selected values, a rule type and an optional
		/// custom date range, which is null when CustomTimeRange is absent.
		/// </summary>
		private static TimeFilter ReadTimeFilterType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}
			TimeFilter o = new TimeFilter();
			o.FilterType = DashboardEnumDeserialization.ReadFilterEnumType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FilterType", null));
			// Each FilterValue child under the SelectedValues wrapper becomes one entry, appended
			// in the order returned.
			List<XPathNavigator> SelectedValues = NativeXmlUtility.SelectNodeList(nav, nsResolver, "SelectedValues", "FilterValue");
			for (int i0 = SelectedValues.Count, j0 = 0; j0 < i0; j0++)
			{
				XPathNavigator e0 = SelectedValues[j0];
				o.SelectedValues.Add(ReadFilterValueType(e0, nsResolver));
			}
			o.RuleType = DashboardEnumDeserialization.ReadTimeRuleType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "RuleType", null));
			o.CustomTimeRange = ReadDateRangeType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "CustomTimeRange"), nsResolver);
			return o;
		}

		/// <summary>
		/// Returns an empty TimeSeriesTransformation whenever an element is present and null
		/// otherwise. No child content is read.
		/// </summary>
		private static TimeSeriesTransformation ReadTimeSeriesTransformationType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}
			return new TimeSeriesTransformation
			{
			};
		}

		/// <summary>
		/// Reads a time series spec. FormatVersion passes 0 as the second argument to ReadInt. Rows
		/// are a list of Row items, and Category is a single dimension column that is null when
		/// absent. Values are Value items read as measure columns.
		/// </summary>
		private static TimeSeriesVisualizationDataSpec ReadTimeSeriesVisualizationDataSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}
			TimeSeriesVisualizationDataSpec o = new TimeSeriesVisualizationDataSpec();
			o.AdHocFields = NativeXmlUtility.ReadIntNullable(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "AdHocFields", null));
			o.FormatVersion = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FormatVersion", null), 0);
			List<XPathNavigator> AdHocExpandedElements = NativeXmlUtility.SelectNodeList(nav, nsResolver, "AdHocExpandedElements", "AdHocExpandedElement");
			for (int i0 = AdHocExpandedElements.Count, j0 = 0; j0 < i0; j0++)
			{
				XPathNavigator e0 = AdHocExpandedElements[j0];
				o.AdHocExpandedElements.Add(ReadAdHocExpandedElementType(e0, nsResolver));
			}
			List<XPathNavigator> Rows = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Rows", "Row");
			for (int i1 = Rows.Count, j1 = 0; j1 < i1; j1++)
			{
				XPathNavigator e1 = Rows[j1];
				o.Rows.Add(ReadDimensionColumnSpecType(e1, nsResolver));
			}
			o.Category = ReadDimensionColumnSpecType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Category"), nsResolver);
			List<XPathNavigator> Values = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Values", "Value");
			for (int i2 = Values.Count, j2 = 0; j2 < i2; j2++)
			{
				XPathNavigator e2 = Values[j2];
				o.Values.Add(ReadMeasureColumnSpecType(e2, nsResolver));
			}
			return o;
		}

		/// <summary>
		/// A tree map bound pairs a color enum with a Value read as a nullable double.
		/// </summary>
		private static TreeMapBound ReadTreeMapBoundType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}
			return new TreeMapBound
			{
				Color = DashboardEnumDeserialization.ReadTreeMapBoundColorType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Color", null)),
				Value = NativeXmlUtility.ReadDoubleNullable(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Value", null)),
			};
		}

		/// <summary>
		/// Shares the ad hoc, format version and rows reads with the time series spec but has no
		/// category. Its measures sit under a Value wrapper whose items are also named Value, and
		/// they are collected into the Value list.
		/// </summary>
		private static TreeMapVisualizationDataSpec ReadTreeMapVisualizationDataSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}
			TreeMapVisualizationDataSpec o = new TreeMapVisualizationDataSpec();
			o.AdHocFields = NativeXmlUtility.ReadIntNullable(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "AdHocFields", null));
			o.FormatVersion = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FormatVersion", null), 0);
			List<XPathNavigator> AdHocExpandedElements = NativeXmlUtility.SelectNodeList(nav, nsResolver, "AdHocExpandedElements", "AdHocExpandedElement");
			for (int i0 = AdHocExpandedElements.Count, j0 = 0; j0 < i0; j0++)
			{
				XPathNavigator e0 = AdHocExpandedElements[j0];
				o.AdHocExpandedElements.Add(ReadAdHocExpandedElementType(e0, nsResolver));
			}
			List<XPathNavigator> Rows = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Rows", "Row");
			for (int i1 = Rows.Count, j1 = 0; j1 < i1; j1++)
			{
				XPathNavigator e1 = Rows[j1];
				o.Rows.Add(ReadDimensionColumnSpecType(e1, nsResolver));
			}
			List<XPathNavigator> Value = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Value", "Value");
			for (int i2 = Value.Count, j2 = 0; j2 < i2; j2++)
			{
				XPathNavigator e2 = Value[j2];
				o.Value.Add(ReadMeasureColumnSpecType(e2, nsResolver));
			}
			return o;
		}

		/// <summary>
		/// Reads tree map settings. ShowValues and ShowLegend pass true to ReadBool as the second
		/// argument. MinBound and MaxBound share ReadTreeMapBoundType, and either one is null when
		/// its element is missing.
		/// </summary>
		private static TreeMapVisualizationSettings ReadTreeMapVisualizationSettingsType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}
			return new TreeMapVisualizationSettings
			{
				VisualizationType = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "VisualizationType", null)),
				Layout = DashboardEnumDeserialization.ReadTreeMapLayoutEnumType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Layout", null)),
				BrushOffsetIndex = NativeXmlUtility.ReadIntNullable(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "BrushOffsetIndex", null)),
				ShowValues = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ShowValues", null), true),
				ShowLegend = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ShowLegend", null), true),
				ColorAs = DashboardEnumDeserialization.ReadTreeMapColorType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ColorAs", null)),
				MinBound = ReadTreeMapBoundType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "MinBound"), nsResolver),
				MaxBound = ReadTreeMapBoundType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "MaxBound"), nsResolver),
				LabelColumnName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "LabelColumnName", null)),
				ValueColumnName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ValueColumnName", null)),
			};
		}

		/// <summary>
		/// Pairs a global filter id with a URL expression, both read as strings.
		/// </summary>
		private static UrlBinding ReadUrlBindingType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}
			return new UrlBinding
			{
				GlobalFilterId = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "GlobalFilterId", null)),
				UrlExpression = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "UrlExpression", null)),
			};
		}

		/// <summary>
		/// Width is read as a nullable double. TextAlignment uses the same enum reader as the text
		/// box spec.
		/// </summary>
		private static VisualizationColumnStyle ReadVisualizationColumnStyleType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}
			return new VisualizationColumnStyle
			{
				ColumnName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ColumnName", null)),
				Width = NativeXmlUtility.ReadDoubleNullable(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Width", null)),
				TextAlignment = DashboardEnumDeserialization.ReadTextAlignment(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "TextAlignment", null)),
			};
		}

		/// <summary>
		/// Picks the concrete data spec reader from the xsi:type name returned by
		/// NativeXmlUtility.GetXsiType and returns that reader's result as the base type. The C#
		/// string == operator is an exact, case-sensitive ordinal comparison. Names that share a
		/// stem, such as IndicatorVisualizationDataSpecType and
		/// IndicatorBaseVisualizationDataSpecType, therefore never match each other, and the order
		/// of the checks does not matter.
		/// </summary>
		private static VisualizationDataSpec ReadVisualizationDataSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}
			string xsiType = NativeXmlUtility.GetXsiType(nav, nsResolver);
			if (xsiType == "AssetVisualizationDataSpecType")
			{
				return ReadAssetVisualizationDataSpecType(nav, nsResolver);
			}
			if (xsiType == "BubbleVisualizationDataSpecType")
			{
				return ReadBubbleVisualizationDataSpecType(nav, nsResolver);
			}
			if (xsiType == "CategoryVisualizationDataSpecType")
			{
				return ReadCategoryVisualizationDataSpecType(nav, nsResolver);
			}
			if (xsiType == "ChoroplethMapVisualizationDataSpecType")
			{
				return ReadChoroplethMapVisualizationDataSpecType(nav, nsResolver);
			}
			if (xsiType == "CompositeChartVisualizationDataSpecType")
			{
				return ReadCompositeChartVisualizationDataSpecType(nav, nsResolver);
			}
			if (xsiType == "FinancialVisualizationDataSpecType")
			{
				return ReadFinancialVisualizationDataSpecType(nav, nsResolver);
			}
			if (xsiType == "GridVisualizationDataSpecType")
			{
				return ReadGridVisualizationDataSpecType(nav, nsResolver);
			}
			if (xsiType == "HierarchyVisualizationDataSpecType")
			{
				return ReadHierarchyVisualizationDataSpecType(nav, nsResolver);
			}
			if (xsiType == "IndicatorBaseVisualizationDataSpecType")
			{
				return ReadIndicatorBaseVisualizationDataSpecType(nav, nsResolver);
			}
			if (xsiType == "IndicatorTargetVisualizationDataSpecType")
			{
				return ReadIndicatorTargetVisualizationDataSpecType(nav, nsResolver);
			}
			if (xsiType == "IndicatorVisualizationDataSpecType")
			{
				return ReadIndicatorVisualizationDataSpecType(nav, nsResolver);
			}
			if (xsiType == "LabelsVisualizationDataSpecType")
			{
				return ReadLabelsVisualizationDataSpecType(nav, nsResolver);
			}
			if (xsiType == "LinearGaugeVisualizationDataSpecType")
			{
				return ReadLinearGaugeVisualizationDataSpecType(nav, nsResolver);
			}
			if (xsiType == "PivotVisualizationDataSpecType")
			{
				return ReadPivotVisualizationDataSpecType(nav, nsResolver);
			}
			if (xsiType == "ScatterMapVisualizationDataSpecType")
			{
				return ReadScatterMapVisualizationDataSpecType(nav, nsResolver);
			}
			if (xsiType == "ScatterVisualizationDataSpecType")
			{
				return ReadScatterVisualizationDataSpecType(nav, nsResolver);
			}
			if (xsiType == "SingleGaugeVisualizationDataSpecType")
			{
				return ReadSingleGaugeVisualizationDataSpecType(nav, nsResolver);
			}
			if (xsiType == "SingleValueCategoryVisualizationDataSpecType")
			{
				return ReadSingleValueCategoryVisualizationDataSpecType(nav, nsResolver);
			}
			if (xsiType == "SingleValueLabelsVisualizationDataSpecType")
			{
				return ReadSingleValueLabelsVisualizationDataSpecType(nav, nsResolver);
			}
			if (xsiType == "SingleValueVisualizationDataSpecType")
			{
				return ReadSingleValueVisualizationDataSpecType(nav, nsResolver);
			}
			if (xsiType == "SparklineVisualizationDataSpecType")
			{
				return ReadSparklineVisualizationDataSpecType(nav, nsResolver);
			}
			if (xsiType == "TimeSeriesVisualizationDataSpecType")
			{
				return ReadTimeSeriesVisualizationDataSpecType(nav, nsResolver);
			}
			if (xsiType == "TreeMapVisualizationDataSpecType")
			{
				return ReadTreeMapVisualizationDataSpecType(nav, nsResolver);
			}
			// Any name not listed, including VisualizationDataSpecType itself, throws a plain
			// Exception carrying the name. With a null name the message ends after the colon.
			// Nothing here catches it, so ReadWidgetType ends without a result too. A new subtype
			// needs its own branch above.
			throw new Exception("Invalid element type: " + xsiType);
		}

		/// <summary>
		/// Uses the same dispatch as ReadVisualizationDataSpecType, keyed on settings type names.
		/// For example, an element tagged TextBoxVisualizationSettingsType reaches
		/// ReadTextBoxVisualizationSettingsType and comes back holding only its VisualizationType
		/// string.
		/// </summary>
		private static VisualizationSettings ReadVisualizationSettingsType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}
			string xsiType = NativeXmlUtility.GetXsiType(nav, nsResolver);
			if (xsiType == "AssetVisualizationSettingsType")
			{
				return ReadAssetVisualizationSettingsType(nav, nsResolver);
			}
			if (xsiType == "ChartVisualizationSettingsType")
			{
				return ReadChartVisualizationSettingsType(nav, nsResolver);
			}
			if (xsiType == "ChoroplethMapVisualizationSettingsType")
			{
				return ReadChoroplethMapVisualizationSettingsType(nav, nsResolver);
			}
			if (xsiType == "DIYVisualizationSettingsType")
			{
				return ReadDIYVisualizationSettingsType(nav, nsResolver);
			}
			if (xsiType == "GaugeVisualizationSettingsType")
			{
				return ReadGaugeVisualizationSettingsType(nav, nsResolver);
			}
			if (xsiType == "GeoMapBaseVisualizationSettingsType")
			{
				return ReadGeoMapBaseVisualizationSettingsType(nav, nsResolver);
			}
			if (xsiType == "GridVisualizationSettingsType")
			{
				return ReadGridVisualizationSettingsType(nav, nsResolver);
			}
			if (xsiType == "HeatMapVisualizationSettingsType")
			{
				return ReadHeatMapVisualizationSettingsType(nav, nsResolver);
			}
			if (xsiType == "IndicatorTargetVisualizationSettingsType")
			{
				return ReadIndicatorTargetVisualizationSettingsType(nav, nsResolver);
			}
			if (xsiType == "IndicatorVisualizationSettingsType")
			{
				return ReadIndicatorVisualizationSettingsType(nav, nsResolver);
			}
			if (xsiType == "MapBaseVisualizationSettingsType")
			{
				return ReadMapBaseVisualizationSettingsType(nav, nsResolver);
			}
			if (xsiType == "MapVisualizationSettingsType")
			{
				return ReadMapVisualizationSettingsType(nav, nsResolver);
			}
			if (xsiType == "PivotVisualizationSettingsType")
			{
				return ReadPivotVisualizationSettingsType(nav, nsResolver);
			}
			if (xsiType == "ScatterMapVisualizationSettingsType")
			{
				return ReadScatterMapVisualizationSettingsType(nav, nsResolver);
			}
			if (xsiType == "ScriptVisualizationSettingsType")
			{
				return ReadScriptVisualizationSettingsType(nav, nsResolver);
			}
			if (xsiType == "SingleRowVisualizationSettingsType")
			{
				return ReadSingleRowVisualizationSettingsType(nav, nsResolver);
			}
			if (xsiType == "SparklineVisualizationSettingsType")
			{
				return ReadSparklineVisualizationSettingsType(nav, nsResolver);
			}
			if (xsiType == "TextBoxVisualizationSettingsType")
			{
				return ReadTextBoxVisualizationSettingsType(nav, nsResolver);
			}
			if (xsiType == "TreeMapVisualizationSettingsType")
			{
				return ReadTreeMapVisualizationSettingsType(nav, nsResolver);
			}
			// Unknown settings names throw the same plain Exception as the data spec dispatcher.
			throw new Exception("Invalid element type: " + xsiType);
		}

		/// <summary>
		/// Reads a widget: scalar layout and title fields, then the data spec, the two polymorphic
		/// visualization parts, the actions model and the post transformations list.
		/// </summary>
		private static Widget ReadWidgetType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}
			Widget o = new Widget();
			o.Id = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Id", null));
			// RowSpan and ColumnSpan call ReadInt with no second argument, unlike Expiration and
			// FormatVersion.
			o.RowSpan = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "RowSpan", null));
			o.ColumnSpan = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ColumnSpan", null));
			o.IsTitleVisible = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "IsTitleVisible", null));
			o.Title = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Title", null));
			o.DataSpec = ReadDataSpecType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "DataSpec"), nsResolver);
			// Both visualization reads dispatch on xsi:type and throw for an unknown name, so one
			// bad child element stops this widget's read. A missing element only leaves the
			// property null.
			o.VisualizationSettings = ReadVisualizationSettingsType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "VisualizationSettings"), nsResolver);
			o.VisualizationDataSpec = ReadVisualizationDataSpecType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "VisualizationDataSpec"), nsResolver);
			o.ActionsModel = ReadActionsModelType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "ActionsModel"), nsResolver);
			// Post transformations sit under a PostTransformations wrapper and are appended in the
			// order returned.
			List<XPathNavigator> PostTransformations = NativeXmlUtility.SelectNodeList(nav, nsResolver, "PostTransformations", "PostTransformation");
			for (int i0 = PostTransformations.Count, j0 = 0; j0 < i0; j0++)
			{
				XPathNavigator e0 = PostTransformations[j0];
				o.PostTransformations.Add(ReadPostTransformationType(e0, nsResolver));
			}
			return o;
		}
    }
}
