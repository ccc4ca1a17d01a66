/*
 * Rebuilds a dashboard layout description from XML. The public ReadDashboardLayoutDescriptionType
 * reads the theme name, creator and format version. It then reads each selected item node through
 * ReadDashboardItemLayoutDescriptionType. The item reader maps the chart and gauge type strings to
 * enums through ReadChartType and ReadGaugeViewType. Those two fall back to Column and Circular.
 * The private ReadObject, ReadArrayOfString and ReadObjectInDictionary convert xsi:typed elements
 * to .NET values. Of the element-structured types they recognise only ArrayOfString.
 */
using Infragistics.ReportPlus.DataLayer.Common;
using System;
using System.Collections.Generic;
using System.Xml.XPath;


namespace Infragistics.ReportPlus.DashboardModel.Xml
{
	/// <summary>
	/// Holds only static methods and keeps no state, so the readers can be called in any order.
	/// </summary>
	public class ThumbnailDeserialization
	{

		/// <summary>
		/// The match is exact and case-sensitive. A null value, an unknown name or a different
		/// casing all give Column, so "Pie" maps to Pie but "pie" maps to Column.
		/// </summary>
		private static DashboardChartType ReadChartType(string value)
		{
			if (value == null)
				return DashboardChartType.Column;
			else if (value == "Column")
				return DashboardChartType.Column;

			else if (value == "Line")
				return DashboardChartType.Line;

			else if (value == "Bar")
				return DashboardChartType.Bar;

			else if (value == "Area")
				return DashboardChartType.Area;

			else if (value == "Spline")
				return DashboardChartType.Spline;

			else if (value == "SplineArea")
				return DashboardChartType.SplineArea;

			else if (value == "StepArea")
				return DashboardChartType.StepArea;

			else if (value == "StepLine")
				return DashboardChartType.StepLine;

			else if (value == "Composite")
				return DashboardChartType.Composite;

			else if (value == "Bubble")
				return DashboardChartType.Bubble;

			else if (value == "Candlestick")
				return DashboardChartType.Candlestick;

			else if (value == "OHLC")
				return DashboardChartType.OHLC;

			else if (value == "Pie")
				return DashboardChartType.Pie;

			else if (value == "RadialLines")
				return DashboardChartType.RadialLines;

			else if (value == "RadialColumns")
				return DashboardChartType.RadialColumns;

			else if (value == "RadialPie")
				return DashboardChartType.RadialPie;

			else if (value == "Scatter")
				return DashboardChartType.Scatter;

			else if (value == "PolarArea")
				return DashboardChartType.PolarArea;

			else if (value == "PolarLines")
				return DashboardChartType.PolarLines;

			else if (value == "PolarScatter")
				return DashboardChartType.PolarScatter;

			else if (value == "StackedColumn")
				return DashboardChartType.StackedColumn;

			else if (value == "StackedArea")
				return DashboardChartType.StackedArea;

			else if (value == "StackedBar")
				return DashboardChartType.StackedBar;

			else if (value == "Doughnut")
				return DashboardChartType.Doughnut;

			else if (value == "Funnel")
				return DashboardChartType.Funnel;
			else
				return DashboardChartType.Column;
		}

		/// <summary>
		/// Each field is read independently by its child element name relative to nav, so the order
		/// of children in the XML does not matter. The numeric and boolean fields go through the
		/// non-nullable readers, and the two enum fields use the fallback mappers.
		/// </summary>
		private static DashboardItemLayoutDescription ReadDashboardItemLayoutDescriptionType(XPathNavigator nav, System.Xml.IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
				return null;
			
			
			var un_RowSpan = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "RowSpan"));
			var un_ColumnSpan = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ColumnSpan"));
			var un_IsTitleVisible = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "IsTitleVisible"));
			var un_Title = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Title"));
			var un_Type = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Type"));
			// An absent or unrecognised ChartType becomes Column instead of failing the whole
			// item.
			var un_ChartType = ReadChartType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ChartType"));
			// An absent or unrecognised GaugeType becomes Circular.
			var un_GaugeType = ReadGaugeViewType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "GaugeType"));
			var un_SeriesCount = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "SeriesCount"));
			var un_BrushOffset = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "BrushOffset"));
			var un_NumberOfPoints = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "NumberOfPoints"));
			return new DashboardItemLayoutDescription()
			{
				RowSpan = un_RowSpan,
				ColumnSpan = un_ColumnSpan,
				IsTitleVisible = un_IsTitleVisible,
				Title = un_Title,
				Type = un_Type,
				ChartType = un_ChartType,
				GaugeType = un_GaugeType,
				SeriesCount = un_SeriesCount,
				BrushOffset = un_BrushOffset,
				NumberOfPoints = un_NumberOfPoints,

			};
			
		}

		/// <summary>
		/// Public entry point; a null navigator gives null rather than an empty layout object.
		/// </summary>
		public static DashboardLayoutDescription ReadDashboardLayoutDescriptionType(XPathNavigator nav, System.Xml.IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
				return null;
			// The loop below adds to obj.Items directly, so it relies on the constructor having
			// created that collection.
			DashboardLayoutDescription obj = new DashboardLayoutDescription();
			
			obj.ThemeName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ThemeName"));
			obj.CreatedWith = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "CreatedWith"));
			// FormatVersion is read as an int through the same non-nullable reader as the item
			// spans.
			obj.FormatVersion = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FormatVersion"));
			
			
			// The selection is driven by the "Items" and "DashboardItemLayoutDescription" names.
			// Each returned node becomes one item.
			List<XPathNavigator> nav_Items = NativeXmlUtility.SelectNodeList(nav, nsResolver, "Items", "DashboardItemLayoutDescription");
			// The count is captured once, and the loop only reads from nav_Items.
			var __nav_Items_count = nav_Items.Count;
			for (int i = 0; i < __nav_Items_count; i++)
			{
				var xpathNav = nav_Items[i];
				// Items are appended in the order SelectNodeList returned them, so the layout
				// keeps that sequence.
				obj.Items.Add(ReadDashboardItemLayoutDescriptionType(xpathNav, nsResolver));
			}
			return obj;
		}

		/// <summary>
		/// As with chart types, matching is exact. Null, unknown names or other casings such as
		/// "linear" give Circular.
		/// </summary>
		private static DashboardGaugeViewType ReadGaugeViewType(string value)
		{
			if (value == null)
				return DashboardGaugeViewType.Circular;
			else if (value == "Circular")
				return DashboardGaugeViewType.Circular;

			else if (value == "Linear")
				return DashboardGaugeViewType.Linear;

			else if (value == "SingleValue")
				return DashboardGaugeViewType.SingleValue;

			else if (value == "BulletGraph")
				return DashboardGaugeViewType.BulletGraph;
			else
				return DashboardGaugeViewType.Circular;
			
		}


		/// <summary>
		/// Null is returned only for a missing node. Numeric, boolean and date types use the
		/// nullable readers, and an absent or unknown type returns the element text.
		/// </summary>
		private static object ReadObject(XPathNavigator nav, System.Xml.IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
				return null;
			// ArrayOfString is the only element-structured type handled here, so any other type
			// name returns its raw text.
			string navType = NativeXmlUtility.GetXsiType(nav, nsResolver);
			string value = NativeXmlUtility.GetParseElementValue(nav);

			if (navType == null)
				return value;
			else if (navType == "xsd:int")
				return NativeXmlUtility.ReadIntNullable(value);
			else if (navType == "xsd:double")
				return NativeXmlUtility.ReadDoubleNullable(value);
			else if (navType == "xsd:boolean")
				return NativeXmlUtility.ReadBoolNullable(value);
			else if (navType == "xsd:dateTime")
				return NativeXmlUtility.ReadDateTimeNullable(value);
			else if (navType == "ArrayOfString")
				return ReadArrayOfString(nav, nsResolver);
			else
				return value;
		}

		/// <summary>
		/// A missing node gives an empty, non-null list. Otherwise it holds the text of each child
		/// node selected by the name "string", in the order returned.
		/// </summary>
		private static List<string> ReadArrayOfString(XPathNavigator nav, System.Xml.IXmlNamespaceResolver nsResolver)
		{
			List<string> list = new List<string>();
			if (nav == null)
				return list;
			var childNodes = NativeXmlUtility.SelectNodeList(nav, nsResolver, "string", null);
			foreach (var item in childNodes)
			{
				list.Add(NativeXmlUtility.GetParseElementValue(item));
			}
			return list;
		}

		/// <summary>
		/// A missing node leaves the dictionary untouched, so the key is not added at all.
		/// </summary>
		private static void ReadObjectInDictionary(DataLayer.NativeTypedDictionary dictionary, string key, XPathNavigator valueNode, System.Xml.IXmlNamespaceResolver nsResolver)
		{
			if (valueNode == null)
				return;
			var objType = NativeXmlUtility.GetXsiType(valueNode,nsResolver);
			var value = NativeXmlUtility.GetParseElementValue(valueNode);
			// Int, double and boolean use the typed setters with non-nullable readers, while
			// dateTime and arrays are stored as objects.
			if (objType == null)
				dictionary.SetObjectValue(key, value);
			else if (objType == "xsd:int")
				dictionary.SetIntValue(key, NativeXmlUtility.ReadInt(value));
			else if (objType == "xsd:double")
				dictionary.SetDoubleValue(key, NativeXmlUtility.ReadDouble(value));
			else if (objType == "xsd:boolean")
				dictionary.SetBoolValue(key, NativeXmlUtility.ReadBool(value));
			else if (objType == "xsd:dateTime")
				dictionary.SetObjectValue(key, NativeXmlUtility.ReadDateTimeNullable(value));
			else if (objType == "ArrayOfString")
			{
				dictionary.SetObjectValue(key, ReadArrayOfString(valueNode, nsResolver));
			}
			else
				dictionary.SetObjectValue(key, value);
		}
	}
}
