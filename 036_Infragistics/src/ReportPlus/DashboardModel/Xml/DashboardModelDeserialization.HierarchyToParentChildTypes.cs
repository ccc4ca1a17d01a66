/*
 * Rebuilds dashboard model objects (visualization data specs, visualization settings, filters,
 * transformations and column specs) from XML by walking an XPathNavigator. Every reader is static
 * and gets the navigator for one element plus the namespace resolver, which it passes on unchanged
 * to every nested call. Each reader returns null when given a null navigator, or else creates a
 * fresh object and fills it: scalar values come from NativeXmlUtility calls on named children, and
 * nested or repeated children go to other Read*Type methods. Readers for base types inspect
 * xsi:type and hand the element to the concrete reader, throwing on any name they do not list. No
 * state is shared between calls.
 */
using System;
using System.Windows;
using System.Collections.Generic;
using System.Xml;
using System.Xml.XPath;

namespace Infragistics.ReportPlus.DashboardModel.Xml
{
	public partial class DashboardModelDeserialization
	{
		/// <summary>
		/// Chooses the concrete reader for a hierarchy visualization data spec from the element's
		/// xsi:type. Each branch returns a subclass, which C# only allows when its type converts
		/// implicitly to HierarchyVisualizationDataSpec. The comparisons are ordinal and
		/// case-sensitive string equality, so "treeMapVisualizationDataSpecType" with a lower-case
		/// first letter matches nothing and reaches the throw. Because all the literals are
		/// distinct, at most one branch can match and reordering them changes nothing. This list
		/// has seventeen names, including PivotVisualizationDataSpecType, which the labels
		/// dispatcher further down does not accept.
		/// </summary>
		private static HierarchyVisualizationDataSpec ReadHierarchyVisualizationDataSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null) return null;
			// The type name is read once and reused by every comparison below; the element itself
			// is passed unchanged to the chosen reader, which reads its children relative to the
			// same navigator.
			string xsiType = NativeXmlUtility.GetXsiType(nav, nsResolver);
			if (xsiType == "BubbleVisualizationDataSpecType")
				return ReadBubbleVisualizationDataSpecType(nav, nsResolver);

			if (xsiType == "CategoryVisualizationDataSpecType")
				return ReadCategoryVisualizationDataSpecType(nav, nsResolver);

			if (xsiType == "ChoroplethMapVisualizationDataSpecType")
				return ReadChoroplethMapVisualizationDataSpecType(nav, nsResolver);

			if (xsiType == "CompositeChartVisualizationDataSpecType")
				return ReadCompositeChartVisualizationDataSpecType(nav, nsResolver);

			if (xsiType == "FinancialVisualizationDataSpecType")
				return ReadFinancialVisualizationDataSpecType(nav, nsResolver);

			if (xsiType == "IndicatorBaseVisualizationDataSpecType")
				return ReadIndicatorBaseVisualizationDataSpecType(nav, nsResolver);

			if (xsiType == "IndicatorTargetVisualizationDataSpecType")
				return ReadIndicatorTargetVisualizationDataSpecType(nav, nsResolver);

			if (xsiType == "IndicatorVisualizationDataSpecType")
				return ReadIndicatorVisualizationDataSpecType(nav, nsResolver);

			if (xsiType == "LabelsVisualizationDataSpecType")
				return ReadLabelsVisualizationDataSpecType(nav, nsResolver);

			if (xsiType == "LinearGaugeVisualizationDataSpecType")
				return ReadLinearGaugeVisualizationDataSpecType(nav, nsResolver);

			if (xsiType == "PivotVisualizationDataSpecType")
				return ReadPivotVisualizationDataSpecType(nav, nsResolver);

			if (xsiType == "ScatterVisualizationDataSpecType")
				return ReadScatterVisualizationDataSpecType(nav, nsResolver);

			if (xsiType == "SingleValueCategoryVisualizationDataSpecType")
				return ReadSingleValueCategoryVisualizationDataSpecType(nav, nsResolver);

			if (xsiType == "SingleValueLabelsVisualizationDataSpecType")
				return ReadSingleValueLabelsVisualizationDataSpecType(nav, nsResolver);

			if (xsiType == "SparklineVisualizationDataSpecType")
				return ReadSparklineVisualizationDataSpecType(nav, nsResolver);

			if (xsiType == "TimeSeriesVisualizationDataSpecType")
				return ReadTimeSeriesVisualizationDataSpecType(nav, nsResolver);

			if (xsiType == "TreeMapVisualizationDataSpecType")
				return ReadTreeMapVisualizationDataSpecType(nav, nsResolver);

			// Unknown or missing type names stop deserialization of the whole document unless a
			// caller catches the plain System.Exception. If xsiType is null, C# concatenation
			// treats it as empty, so the message ends right after the colon and space.
			throw new Exception("Invalid element type: " + xsiType);
		}

		/// <summary>
		/// Reads the base indicator data spec in a fixed pattern: two scalar values, then the ad
		/// hoc expanded elements, the row dimensions, a single Date dimension and the measure list.
		/// The indicator target, indicator and linear gauge readers below copy this pattern and add
		/// their own members.
		/// </summary>
		private static IndicatorBaseVisualizationDataSpec ReadIndicatorBaseVisualizationDataSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null) return null;
			IndicatorBaseVisualizationDataSpec item = new IndicatorBaseVisualizationDataSpec();
			// AdHocFields goes through the nullable int reader while FormatVersion goes through
			// ReadInt with 0 as a second argument, so the two are not read the same way when the
			// element is empty or absent.
			item.AdHocFields = NativeXmlUtility.ReadIntNullable(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "AdHocFields"));
			item.FormatVersion = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FormatVersion"), 0);

			// Every repeated child uses the same steps: collect navigators with SelectNodeList,
			// called here with the collection name and the per-item element name, then read each
			// one and append it. Add is called on the new item's list, so the constructor must
			// have created AdHocExpandedElements, Rows and Value; a null list would throw
			// NullReferenceException on the first child.
			List<XPathNavigator> adHocExpandedElementNavList = NativeXmlUtility.SelectNodeList(nav, nsResolver, "AdHocExpandedElements", "AdHocExpandedElement");
			for (int i = 0, count = adHocExpandedElementNavList.Count; i < count; i++)
			{
				XPathNavigator adHocExpandedElementNav = adHocExpandedElementNavList[i];
				item.AdHocExpandedElements.Add(ReadAdHocExpandedElementType(adHocExpandedElementNav, nsResolver));
			}
			// AdHocExpandedElements
			List<XPathNavigator> rowsNavList = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Rows", "Row");
			for (int i = 0, count = rowsNavList.Count; i < count; i++)
			{
				XPathNavigator rowsNav = rowsNavList[i];
				item.Rows.Add(ReadDimensionColumnSpecType(rowsNav, nsResolver));
			}
			// Rows
			item.Date = ReadDimensionColumnSpecType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Date"), nsResolver);

			// Measures are selected with "Value" as both collection name and item name, and each
			// is parsed by ReadMeasureColumnSpecType. The list keeps document order, so the first
			// Value child ends up at index 0.
			List<XPathNavigator> valueNavList = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Value", "Value");
			for (int i = 0, count = valueNavList.Count; i < count; i++)
			{
				XPathNavigator valueNav = valueNavList[i];
				item.Value.Add(ReadMeasureColumnSpecType(valueNav, nsResolver));
			}

			// The object is returned even when no children matched; then its lists are whatever
			// the constructor made, and the properties read by the nullable readers stay empty.
			return item;
		}

		/// <summary>
		/// Builds on the base indicator layout (scalars, expanded elements, rows, Date, Value) and
		/// adds a Target measure list, a date filter type and a custom date range.
		/// </summary>
		private static IndicatorTargetVisualizationDataSpec ReadIndicatorTargetVisualizationDataSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null) return null;
			IndicatorTargetVisualizationDataSpec item = new IndicatorTargetVisualizationDataSpec();
			item.AdHocFields = NativeXmlUtility.ReadIntNullable(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "AdHocFields"));
			item.FormatVersion = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FormatVersion"), 0);

			List<XPathNavigator> adHocExpandedElementNavList = NativeXmlUtility.SelectNodeList(nav, nsResolver, "AdHocExpandedElements", "AdHocExpandedElement");
			for (int i = 0, count = adHocExpandedElementNavList.Count; i < count; i++)
			{
				XPathNavigator adHocExpandedElementNav = adHocExpandedElementNavList[i];
				item.AdHocExpandedElements.Add(ReadAdHocExpandedElementType(adHocExpandedElementNav, nsResolver));
			}
			// AdHocExpandedElements
			List<XPathNavigator> rowsNavList = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Rows", "Row");
			for (int i = 0, count = rowsNavList.Count; i < count; i++)
			{
				XPathNavigator rowsNav = rowsNavList[i];
				item.Rows.Add(ReadDimensionColumnSpecType(rowsNav, nsResolver));
			}
			// Rows
			item.Date = ReadDimensionColumnSpecType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Date"), nsResolver);

			List<XPathNavigator> valueNavList = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Value", "Value");
			for (int i = 0, count = valueNavList.Count; i < count; i++)
			{
				XPathNavigator valueNav = valueNavList[i];
				item.Value.Add(ReadMeasureColumnSpecType(valueNav, nsResolver));
			}

			// Targets use the item name "Value", the same as the measure list above, so the two
			// lists can only be told apart by the first argument, "Target" versus "Value".
			// Renaming either collection argument would send measures into the wrong list.
			List<XPathNavigator> targetNavList = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Target", "Value");
			for (int i = 0, count = targetNavList.Count; i < count; i++)
			{
				XPathNavigator targetNav = targetNavList[i];
				item.Target.Add(ReadMeasureColumnSpecType(targetNav, nsResolver));
			}
			// The raw string goes to DashboardEnumDeserialization, which converts it to the enum;
			// this reader adds no fallback of its own.
			item.DateFilterType = DashboardEnumDeserialization.ReadIndicatorTargetDateFilterType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "DateFilterType"));
			// CustomDateRange is one optional child. It is read from whatever SelectSingleNode
			// returns for "CustomDateRange", and the date range reader is given that result
			// unchanged.
			item.CustomDateRange = ReadDateRangeType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "CustomDateRange"), nsResolver);
			return item;
		}

		/// <summary>
		/// Fills indicator target settings from four children: a free-text visualization type, an
		/// enum difference mode and two flags.
		/// </summary>
		private static IndicatorTargetVisualizationSettings ReadIndicatorTargetVisualizationSettingsType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null) return null;
			IndicatorTargetVisualizationSettings item = new IndicatorTargetVisualizationSettings();
			item.VisualizationType = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "VisualizationType"));
			item.DifferenceMode = DashboardEnumDeserialization.ReadIndicatorDifferenceMode(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "DifferenceMode"));
			item.PositiveIsRed = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "PositiveIsRed"));
			// IncludeToday is the only flag here read with true as ReadBool's second argument;
			// PositiveIsRed uses the one-argument overload. Keep the true if stored documents have
			// to load the same way.
			item.IncludeToday = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "IncludeToday"), true);
			return item;
		}

		/// <summary>
		/// Same layout as the base indicator reader. The only addition is IndicatorType, read after
		/// the measures.
		/// </summary>
		private static IndicatorVisualizationDataSpec ReadIndicatorVisualizationDataSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null) return null;
			IndicatorVisualizationDataSpec item = new IndicatorVisualizationDataSpec();
			item.AdHocFields = NativeXmlUtility.ReadIntNullable(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "AdHocFields"));
			item.FormatVersion = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FormatVersion"), 0);

			List<XPathNavigator> adHocExpandedElementNavList = NativeXmlUtility.SelectNodeList(nav, nsResolver, "AdHocExpandedElements", "AdHocExpandedElement");
			for (int i = 0, count = adHocExpandedElementNavList.Count; i < count; i++)
			{
				XPathNavigator adHocExpandedElementNav = adHocExpandedElementNavList[i];
				item.AdHocExpandedElements.Add(ReadAdHocExpandedElementType(adHocExpandedElementNav, nsResolver));
			}
			// AdHocExpandedElements
			List<XPathNavigator> rowsNavList = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Rows", "Row");
			for (int i = 0, count = rowsNavList.Count; i < count; i++)
			{
				XPathNavigator rowsNav = rowsNavList[i];
				item.Rows.Add(ReadDimensionColumnSpecType(rowsNav, nsResolver));
			}
			// Rows
			item.Date = ReadDimensionColumnSpecType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Date"), nsResolver);

			List<XPathNavigator> valueNavList = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Value", "Value");
			for (int i = 0, count = valueNavList.Count; i < count; i++)
			{
				XPathNavigator valueNav = valueNavList[i];
				item.Value.Add(ReadMeasureColumnSpecType(valueNav, nsResolver));
			}
			// The indicator kind is converted by DashboardEnumDeserialization from the
			// IndicatorType child text.
			item.IndicatorType = DashboardEnumDeserialization.ReadIndicatorVisualizationType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "IndicatorType"));
			return item;
		}

		/// <summary>
		/// Reads the same four children, with the same IncludeToday handling, as the indicator
		/// target settings reader above, but into IndicatorVisualizationSettings.
		/// </summary>
		private static IndicatorVisualizationSettings ReadIndicatorVisualizationSettingsType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null) return null;
			IndicatorVisualizationSettings item = new IndicatorVisualizationSettings();
			item.VisualizationType = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "VisualizationType"));
			item.DifferenceMode = DashboardEnumDeserialization.ReadIndicatorDifferenceMode(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "DifferenceMode"));
			item.PositiveIsRed = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "PositiveIsRed"));
			item.IncludeToday = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "IncludeToday"), true);
			return item;
		}

		/// <summary>
		/// A join condition pairs a left and a right field name, each read as a plain string from
		/// its own child.
		/// </summary>
		private static JoinCondition ReadJoinConditionType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null) return null;
			JoinCondition item = new JoinCondition();
			item.LeftFieldName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "LeftFieldName"));
			item.RightFieldName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "RightFieldName"));
			return item;
		}

		/// <summary>
		/// A second xsi:type dispatcher, for labels data specs. It has fifteen names: the hierarchy
		/// list above minus LabelsVisualizationDataSpecType and PivotVisualizationDataSpecType. So
		/// an element typed PivotVisualizationDataSpecType loads when read as a hierarchy spec but
		/// throws when read through this method.
		/// </summary>
		private static LabelsVisualizationDataSpec ReadLabelsVisualizationDataSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null) return null;
			string xsiType = NativeXmlUtility.GetXsiType(nav, nsResolver);
			if (xsiType == "BubbleVisualizationDataSpecType")
				return ReadBubbleVisualizationDataSpecType(nav, nsResolver);

			if (xsiType == "CategoryVisualizationDataSpecType")
				return ReadCategoryVisualizationDataSpecType(nav, nsResolver);

			if (xsiType == "ChoroplethMapVisualizationDataSpecType")
				return ReadChoroplethMapVisualizationDataSpecType(nav, nsResolver);

			if (xsiType == "CompositeChartVisualizationDataSpecType")
				return ReadCompositeChartVisualizationDataSpecType(nav, nsResolver);

			if (xsiType == "FinancialVisualizationDataSpecType")
				return ReadFinancialVisualizationDataSpecType(nav, nsResolver);

			if (xsiType == "IndicatorBaseVisualizationDataSpecType")
				return ReadIndicatorBaseVisualizationDataSpecType(nav, nsResolver);

			if (xsiType == "IndicatorTargetVisualizationDataSpecType")
				return ReadIndicatorTargetVisualizationDataSpecType(nav, nsResolver);

			if (xsiType == "IndicatorVisualizationDataSpecType")
				return ReadIndicatorVisualizationDataSpecType(nav, nsResolver);

			if (xsiType == "LinearGaugeVisualizationDataSpecType")
				return ReadLinearGaugeVisualizationDataSpecType(nav, nsResolver);

			if (xsiType == "ScatterVisualizationDataSpecType")
				return ReadScatterVisualizationDataSpecType(nav, nsResolver);

			if (xsiType == "SingleValueCategoryVisualizationDataSpecType")
				return ReadSingleValueCategoryVisualizationDataSpecType(nav, nsResolver);

			if (xsiType == "SingleValueLabelsVisualizationDataSpecType")
				return ReadSingleValueLabelsVisualizationDataSpecType(nav, nsResolver);

			if (xsiType == "SparklineVisualizationDataSpecType")
				return ReadSparklineVisualizationDataSpecType(nav, nsResolver);

			if (xsiType == "TimeSeriesVisualizationDataSpecType")
				return ReadTimeSeriesVisualizationDataSpecType(nav, nsResolver);

			if (xsiType == "TreeMapVisualizationDataSpecType")
				return ReadTreeMapVisualizationDataSpecType(nav, nsResolver);

			// Raised for every xsi:type missing from the fifteen names above, including a null
			// type name.
			throw new Exception("Invalid element type: " + xsiType);
		}

		/// <summary>
		/// Linear gauge specs share the scalars, expanded elements, rows and measures of the
		/// indicator readers but read no Date dimension. They also have a Target list read like the
		/// indicator target one, again with "Value" as the item name.
		/// </summary>
		private static LinearGaugeVisualizationDataSpec ReadLinearGaugeVisualizationDataSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null) return null;
			LinearGaugeVisualizationDataSpec item = new LinearGaugeVisualizationDataSpec();
			item.AdHocFields = NativeXmlUtility.ReadIntNullable(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "AdHocFields"));
			item.FormatVersion = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FormatVersion"), 0);

			List<XPathNavigator> adHocExpandedElementNavList = NativeXmlUtility.SelectNodeList(nav, nsResolver, "AdHocExpandedElements", "AdHocExpandedElement");
			for (int i = 0, count = adHocExpandedElementNavList.Count; i < count; i++)
			{
				XPathNavigator adHocExpandedElementNav = adHocExpandedElementNavList[i];
				item.AdHocExpandedElements.Add(ReadAdHocExpandedElementType(adHocExpandedElementNav, nsResolver));
			}
			// AdHocExpandedElements
			List<XPathNavigator> rowsNavList = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Rows", "Row");
			for (int i = 0, count = rowsNavList.Count; i < count; i++)
			{
				XPathNavigator rowsNav = rowsNavList[i];
				item.Rows.Add(ReadDimensionColumnSpecType(rowsNav, nsResolver));
			}
			// Rows
			List<XPathNavigator> valueNavList = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Value", "Value");
			for (int i = 0, count = valueNavList.Count; i < count; i++)
			{
				XPathNavigator valueNav = valueNavList[i];
				item.Value.Add(ReadMeasureColumnSpecType(valueNav, nsResolver));
			}

			// Target measures are appended after all Value measures are read, but the two lists
			// are separate, so this order does not affect either list's contents.
			List<XPathNavigator> targetNavList = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Target", "Value");
			for (int i = 0, count = targetNavList.Count; i < count; i++)
			{
				XPathNavigator targetNav = targetNavList[i];
				item.Target.Add(ReadMeasureColumnSpecType(targetNav, nsResolver));
			}
			return item;
		}

		/// <summary>
		/// Reads forecast settings for a linear regression: a period count and two display flags.
		/// </summary>
		private static LinearRegressionTransformation ReadLinearRegressionTransformationType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null) return null;
			LinearRegressionTransformation item = new LinearRegressionTransformation();
			// PeriodsToForecast goes through ReadInt with 0 as its second argument. The two flags
			// below use the one-argument ReadBool.
			item.PeriodsToForecast = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "PeriodsToForecast"), 0);
			item.IncludeBounds = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "IncludeBounds"));
			item.DisplayR2 = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "DisplayR2"));
			return item;
		}

		/// <summary>
		/// Dispatches map settings on xsi:type to one of two concrete readers, heat map or map, and
		/// throws for anything else. This includes an element with no type, because neither literal
		/// equals null.
		/// </summary>
		private static MapBaseVisualizationSettings ReadMapBaseVisualizationSettingsType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null) return null;
			string xsiType = NativeXmlUtility.GetXsiType(nav, nsResolver);
			if (xsiType == "HeatMapVisualizationSettingsType")
				return ReadHeatMapVisualizationSettingsType(nav, nsResolver);

			if (xsiType == "MapVisualizationSettingsType")
				return ReadMapVisualizationSettingsType(nav, nsResolver);

			throw new Exception("Invalid element type: " + xsiType);
		}

		/// <summary>
		/// Copies the map settings field by field. Two children go through enum readers (MapType
		/// and LocationType); the other eight are stored as raw strings. DisplayValueColor, for
		/// example, is kept as whatever text the element holds, without parsing.
		/// </summary>
		private static MapVisualizationSettings ReadMapVisualizationSettingsType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null) return null;
			MapVisualizationSettings item = new MapVisualizationSettings();
			item.VisualizationType = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "VisualizationType"));
			item.MapType = DashboardEnumDeserialization.ReadMapVisualizationType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "MapType"));
			item.LatitudeColumnName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "LatitudeColumnName"));
			item.LongitudeColumnName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "LongitudeColumnName"));
			item.LatitudeLongitudeColumnName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "LatitudeLongitudeColumnName"));
			item.DisplayColumnName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "DisplayColumnName"));
			item.DisplayValueColumnName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "DisplayValueColumnName"));
			item.DisplayValueColor = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "DisplayValueColor"));
			item.LocationType = DashboardEnumDeserialization.ReadMapLocationType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "LocationType"));
			item.GeolocationColumnName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "GeolocationColumnName"));
			return item;
		}

		/// <summary>
		/// A measure column holds two optional parts, a summarization field and an XMLA measure,
		/// each read from its own child through its own reader. Nothing here requires that exactly
		/// one of them is present.
		/// </summary>
		private static MeasureColumnSpec ReadMeasureColumnSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null) return null;
			MeasureColumnSpec item = new MeasureColumnSpec();
			item.SummarizationField = ReadSummarizationValueFieldType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "SummarizationField"), nsResolver);
			item.XmlaMeasure = ReadXmlaMeasureType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "XmlaMeasure"), nsResolver);
			return item;
		}

		/// <summary>
		/// The nested processing task is read through its own reader. AppendResults is read with
		/// false as ReadBool's second argument.
		/// </summary>
		private static MLPostTransformation ReadMLPostTransformationType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null) return null;
			MLPostTransformation item = new MLPostTransformation();
			item.DataProcessingTask = ReadDataProcessingTaskType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "DataProcessingTask"), nsResolver);
			item.AppendResults = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "AppendResults"), false);
			return item;
		}

		/// <summary>
		/// A number filter combines a FilterType enum, a list of selected FilterValue items and a
		/// rule-based part made of a RuleType and a numeric Value.
		/// </summary>
		private static NumberFilter ReadNumberFilterType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null) return null;
			NumberFilter item = new NumberFilter();
			item.FilterType = DashboardEnumDeserialization.ReadFilterEnumType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FilterType"));

			// Selected values are appended in document order into SelectedValues, which must
			// already exist on the new NumberFilter.
			List<XPathNavigator> selectedValuesNavList = NativeXmlUtility.SelectNodeList(nav, nsResolver, "SelectedValues", "FilterValue");
			for (int i = 0, count = selectedValuesNavList.Count; i < count; i++)
			{
				XPathNavigator selectedValuesNav = selectedValuesNavList[i];
				item.SelectedValues.Add(ReadFilterValueType(selectedValuesNav, nsResolver));
			}
			// SelectedValues
			item.RuleType = DashboardEnumDeserialization.ReadNumberRuleType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "RuleType"));
			// Value is read as a nullable double, so the property can hold no number at all as
			// well as a number such as 0.
			item.Value = NativeXmlUtility.ReadDoubleNullable(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Value"));
			return item;
		}

		/// <summary>
		/// Reads number display options. DecimalDigits passes 2 as ReadInt's second argument, where
		/// other integer reads in this document pass 0.
		/// </summary>
		private static NumberFormattingSpec ReadNumberFormattingSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null) return null;
			NumberFormattingSpec item = new NumberFormattingSpec();
			item.FormatType = DashboardEnumDeserialization.ReadNumberFormattingType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FormatType"));
			item.DecimalDigits = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "DecimalDigits"), 2);
			item.ShowGroupingSeparator = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ShowGroupingSeparator"));
			item.CurrencySymbol = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "CurrencySymbol"));
			item.NegativeFormat = DashboardEnumDeserialization.ReadNegativeFormatType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "NegativeFormat"));
			// MKFormat is never read directly. It is set to MK only when the ApplyMkFormat flag
			// reads true; when the flag is false or missing, this method leaves MKFormat at
			// whatever value the constructor gives it.
			if (NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ApplyMkFormat")))
			{
				item.MKFormat = CPMKFormattingType.MK;
			}
			return item;
		}

		/// <summary>
		/// Outlier transformations carry no settings, so no child element is read. Any non-null
		/// element gives a new default instance, and a null navigator gives null.
		/// </summary>
		private static OutliersTransformation ReadOutliersTransformationType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null) return null;
			OutliersTransformation item = new OutliersTransformation();
			return item;
		}

		/// <summary>
		/// Reads the common global filter fields (Id, Title, three selection flags and SortByLabel,
		/// read with true as the second argument), then the selected items, the tabular data spec,
		/// the selected field name and the expansion parameter mappings.
		/// </summary>
		private static ParameterBasedHierarchyGlobalFilter ReadParameterBasedHierarchyGlobalFilterType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null) return null;
			ParameterBasedHierarchyGlobalFilter item = new ParameterBasedHierarchyGlobalFilter();
			item.Id = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Id"));
			item.Title = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Title"));
			item.IsDynamic = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "IsDynamic"));
			item.AllowMultipleSelection = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "AllowMultipleSelection"));
			item.AllowEmptySelection = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "AllowEmptySelection"));
			item.SortByLabel = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "SortByLabel"), true);

			// Selected items are found with "SelectedItem" and a null item name, unlike the other
			// list reads, which pass a wrapper name and an item name. Each result is parsed by
			// ReadGlobalFilterSelectedItemType and appended.
			List<XPathNavigator> selectedItemsNavList = NativeXmlUtility.SelectNodeList(nav, nsResolver, "SelectedItem", null);
			for (int i = 0, count = selectedItemsNavList.Count; i < count; i++)
			{
				XPathNavigator selectedItemsNav = selectedItemsNavList[i];
				item.SelectedItems.Add(ReadGlobalFilterSelectedItemType(selectedItemsNav, nsResolver));
			}
			// SelectedItems
			item.DataSpec = ReadTabularDataSpecType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "DataSpec"), nsResolver);
			// SelectedFieldName is read as a plain string after the data spec.
			item.SelectedFieldName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "SelectedFieldName"));

			// Each ParameterMapping child becomes one entry in ExpansionParameters, parsed by
			// ReadParameterMappingType below.
			List<XPathNavigator> expansionParametersNavList = NativeXmlUtility.SelectNodeList(nav, nsResolver, "ExpansionParameters", "ParameterMapping");
			for (int i = 0, count = expansionParametersNavList.Count; i < count; i++)
			{
				XPathNavigator expansionParametersNav = expansionParametersNavList[i];
				item.ExpansionParameters.Add(ReadParameterMappingType(expansionParametersNav, nsResolver));
			}
			// ExpansionParameters
			return item;
		}

		/// <summary>
		/// Holds only the name of the parameter that a binding reads from.
		/// </summary>
		private static ParameterBindingSource ReadParameterBindingSourceType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null) return null;
			ParameterBindingSource item = new ParameterBindingSource();
			item.ParameterName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ParameterName"));
			return item;
		}

		/// <summary>
		/// A mapping links a parameter name either to a field name or to a fixed value. Both are
		/// read whenever present; the reader does not check that only one is set.
		/// </summary>
		private static ParameterMapping ReadParameterMappingType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null) return null;
			ParameterMapping item = new ParameterMapping();
			item.ParameterName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ParameterName"));
			item.FieldName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FieldName"));
			// FixedValue is a typed value, so its child element goes through ReadObject instead of
			// a string reader.
			item.FixedValue = ReadObject(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "FixedValue"), nsResolver);
			return item;
		}

		/// <summary>
		/// Reads the same common filter fields, selected items, data spec and selected field as the
		/// parameter-based filter, then the parent and child field names and the root parent value.
		/// </summary>
		private static ParentChildHierarchyGlobalFilter ReadParentChildHierarchyGlobalFilterType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null) return null;
			ParentChildHierarchyGlobalFilter item = new ParentChildHierarchyGlobalFilter();
			item.Id = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Id"));
			item.Title = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Title"));
			item.IsDynamic = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "IsDynamic"));
			item.AllowMultipleSelection = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "AllowMultipleSelection"));
			item.AllowEmptySelection = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "AllowEmptySelection"));
			item.SortByLabel = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "SortByLabel"), true);

			List<XPathNavigator> selectedItemsNavList = NativeXmlUtility.SelectNodeList(nav, nsResolver, "SelectedItem", null);
			for (int i = 0, count = selectedItemsNavList.Count; i < count; i++)
			{
				XPathNavigator selectedItemsNav = selectedItemsNavList[i];
				item.SelectedItems.Add(ReadGlobalFilterSelectedItemType(selectedItemsNav, nsResolver));
			}
			// SelectedItems
			item.DataSpec = ReadTabularDataSpecType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "DataSpec"), nsResolver);
			item.SelectedFieldName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "SelectedFieldName"));
			// ParentFieldName and ChildFieldName are read as two separate strings; nothing here
			// checks that they differ or exist in the data spec.
			item.ParentFieldName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ParentFieldName"));
			item.ChildFieldName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ChildFieldName"));
			// RootParentValue goes through ReadObject, the same reader used for a mapping's fixed
			// value, so it is not restricted to text.
			item.RootParentValue = ReadObject(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "RootParentValue"), nsResolver);
			return item;
		}
	}
}
