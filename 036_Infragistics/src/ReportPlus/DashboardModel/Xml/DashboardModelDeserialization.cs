/*
 * Builds dashboard model objects from XML through XPathNavigator. ReadDashboardModelType is the
 * public entry point, and each private Read*Type method reads one element's children by name and
 * calls the readers for nested elements. Every reader returns null for a null navigator, so a
 * missing optional child becomes a null property instead of an error. Readers for polymorphic
 * types check the xsi:type name, forward to the concrete reader and throw for any name they do not
 * know. Scalar values go through NativeXmlUtility, often with an explicit fallback.
 */
using System;
using System.Xml;
using System.Xml.XPath;

namespace Infragistics.ReportPlus.DashboardModel.Xml
{
	public partial class DashboardModelDeserialization
	{
		/// <summary>
		/// Reads a choropleth data spec: ad hoc settings, format version, expanded elements, row
		/// dimensions, value measures and the map color dimension.
		/// </summary>
		private static ChoroplethMapVisualizationDataSpec ReadChoroplethMapVisualizationDataSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			// A null navigator means the element was absent, and returning null lets callers
			// assign the result directly.
			if (nav == null)
			{
				return null;
			}

			ChoroplethMapVisualizationDataSpec dataSpec = new ChoroplethMapVisualizationDataSpec();
			dataSpec.AdHocFields = NativeXmlUtility.ReadIntNullable(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "AdHocFields", null));
			// 0 is passed as the fallback for FormatVersion.
			dataSpec.FormatVersion = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FormatVersion", null), 0);

			// Expanded elements, rows and values are each appended in the order they appear in the
			// document.
			foreach (XPathNavigator elementNode in NativeXmlUtility.SelectNodeList(nav, nsResolver, "AdHocExpandedElements", "AdHocExpandedElement"))
			{
				dataSpec.AdHocExpandedElements.Add(ReadAdHocExpandedElementType(elementNode, nsResolver));
			}

			foreach (XPathNavigator rowNode in NativeXmlUtility.SelectNodeList(nav, nsResolver, "Rows", "Row"))
			{
				dataSpec.Rows.Add(ReadDimensionColumnSpecType(rowNode, nsResolver));
			}

			// Both the container element and the item element are named Value.
			foreach (XPathNavigator valueNode in NativeXmlUtility.SelectNodeList(nav, nsResolver, "Value", "Value"))
			{
				dataSpec.Value.Add(ReadMeasureColumnSpecType(valueNode, nsResolver));
			}

			// A missing MapColor element makes the nested reader return null, which leaves
			// MapColor null.
			dataSpec.MapColor = ReadDimensionColumnSpecType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "MapColor"), nsResolver);
			return dataSpec;
		}

		private static ChoroplethMapVisualizationSettings ReadChoroplethMapVisualizationSettingsType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}

			// ShowLegends and IncludeAdjacentShapes get true as their fallback. The other strings
			// and ColorIndex pass no fallback, ColorBasedOn goes through the enum reader, and
			// Regions is read from a nested string array element.
			return new ChoroplethMapVisualizationSettings()
			{
				VisualizationType = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "VisualizationType", null)),
				ShowLegends = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ShowLegends", null), true),
				Region = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Region", null)),
				ColorIndex = NativeXmlUtility.ReadIntNullable(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ColorIndex", null)),
				ColorizationStyle = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ColorizationStyle", null)),
				IncludeAdjacentShapes = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "IncludeAdjacentShapes", null), true),
				LabelVisibility = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "LabelVisibility", null)),
				LabelStyle = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "LabelStyle", null)),
				ColorBasedOn = DashboardEnumDeserialization.ReadChoroplethMapColorType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ColorBasedOn", null)),
				DataLocale = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "DataLocale", null)),
				Regions = ReadArrayOfString(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Regions"), nsResolver)
			};
		}

		/// <summary>
		/// Same layout as the choropleth reader, except that the measures are split between the
		/// Chart1 and Chart2 lists, each read from Value items under its own container, and there
		/// is no map color.
		/// </summary>
		private static CompositeChartVisualizationDataSpec ReadCompositeChartVisualizationDataSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}

			CompositeChartVisualizationDataSpec dataSpec = new CompositeChartVisualizationDataSpec();
			dataSpec.AdHocFields = NativeXmlUtility.ReadIntNullable(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "AdHocFields", null));
			dataSpec.FormatVersion = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FormatVersion", null), 0);

			foreach (XPathNavigator elementNode in NativeXmlUtility.SelectNodeList(nav, nsResolver, "AdHocExpandedElements", "AdHocExpandedElement"))
			{
				dataSpec.AdHocExpandedElements.Add(ReadAdHocExpandedElementType(elementNode, nsResolver));
			}

			foreach (XPathNavigator rowNode in NativeXmlUtility.SelectNodeList(nav, nsResolver, "Rows", "Row"))
			{
				dataSpec.Rows.Add(ReadDimensionColumnSpecType(rowNode, nsResolver));
			}

			foreach (XPathNavigator chart1Node in NativeXmlUtility.SelectNodeList(nav, nsResolver, "Chart1", "Value"))
			{
				dataSpec.Chart1.Add(ReadMeasureColumnSpecType(chart1Node, nsResolver));
			}

			foreach (XPathNavigator chart2Node in NativeXmlUtility.SelectNodeList(nav, nsResolver, "Chart2", "Value"))
			{
				dataSpec.Chart2.Add(ReadMeasureColumnSpecType(chart2Node, nsResolver));
			}

			return dataSpec;
		}

		/// <summary>
		/// The body matches ReadDataSourceItemType except for the type it creates, so a
		/// CompositeDataSourceItem gets the same fields and dictionaries as a plain item.
		/// </summary>
		private static CompositeDataSourceItem ReadCompositeDataSourceItemType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}

			CompositeDataSourceItem item = new CompositeDataSourceItem();
			item.Id = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Id", null));
			item.Title = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Title", null));
			item.Description = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Description", null));
			item.Subtitle = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Subtitle", null));
			item.DataSourceId = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "DataSourceId", null));
			item.HasTabularData = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "HasTabularData", null));
			item.HasAsset = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "HasAsset", null));

			// A Property entry that lacks either a Name or a Value element is skipped rather than
			// stored.
			foreach (XPathNavigator propertyNode in NativeXmlUtility.SelectNodeList(nav, nsResolver, "Properties", "Property"))
			{
				string propertyName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(propertyNode, nsResolver, "Name", null));
				XPathNavigator valueNode = NativeXmlUtility.SelectSingleNode(propertyNode, nsResolver, "Value");
				// ReadObjectInDictionary decodes the Value element and stores it in the item's
				// Properties under that name.
				if (propertyName != null && valueNode != null)
				{
					ReadObjectInDictionary(item.Properties, propertyName, valueNode, nsResolver);
				}
			}

			foreach (XPathNavigator parameterNode in NativeXmlUtility.SelectNodeList(nav, nsResolver, "Parameters", "Parameter"))
			{
				string parameterName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(parameterNode, nsResolver, "Name", null));
				XPathNavigator valueNode = NativeXmlUtility.SelectSingleNode(parameterNode, nsResolver, "Value");
				if (parameterName != null && valueNode != null)
				{
					ReadObjectInDictionary(item.Parameters, parameterName, valueNode, nsResolver);
				}
			}

			// The nested resource item is read last; without a ResourceItem element it stays null.
			item.ResourceItem = ReadBaseDataSourceItemType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "ResourceItem"), nsResolver);
			return item;
		}

		/// <summary>
		/// Reads the same header and properties as ReadDataSourceType, then the join expression and
		/// the data set items.
		/// </summary>
		private static CompositeDataSource ReadCompositeDataSourceType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}

			CompositeDataSource dataSource = new CompositeDataSource();
			dataSource.Id = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Id", null));
			// The composite source's setter stores Provider under ADataSource.ProviderProperty.
			dataSource.Provider = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Provider", null));
			dataSource.Description = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Description", null));
			dataSource.Subtitle = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Subtitle", null));

			foreach (XPathNavigator propertyNode in NativeXmlUtility.SelectNodeList(nav, nsResolver, "Properties", "Property"))
			{
				string propertyName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(propertyNode, nsResolver, "Name", null));
				XPathNavigator valueNode = NativeXmlUtility.SelectSingleNode(propertyNode, nsResolver, "Value");
				if (propertyName != null && valueNode != null)
				{
					ReadObjectInDictionary(dataSource.Properties, propertyName, valueNode, nsResolver);
				}
			}

			// JoinExpression is read as raw text; it is not parsed here.
			dataSource.JoinExpression = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "JoinExpression", null));

			// Unlike the other list loops, this one passes null as the item name to
			// SelectNodeList. Each node found is read as a DataSetItem and appended to
			// DataSetItems, which is the source's item collection.
			foreach (XPathNavigator dataSetItemNode in NativeXmlUtility.SelectNodeList(nav, nsResolver, "DataSetItem", null))
			{
				dataSource.DataSetItems.Add(ReadDataSetItemType(dataSetItemNode, nsResolver));
			}

			return dataSource;
		}

		private static ConditionalFormattingBand ReadConditionalFormattingBandType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}

			// The band's setters store Type and Color as their UI strings. A null Value removes
			// the stored entry, so the band reads back null. The band's getter treats a missing
			// Shape as Hidden.
			return new ConditionalFormattingBand()
			{
				Type = DashboardEnumDeserialization.ReadBandType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Type", null)),
				Color = DashboardEnumDeserialization.ReadBandColorType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Color", null)),
				Value = NativeXmlUtility.ReadDoubleNullable(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Value", null)),
				Shape = DashboardEnumDeserialization.ReadShapeType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Shape", null))
			};
		}

		/// <summary>
		/// The bounds are read before the bands, and a missing Minimum or Maximum element assigns
		/// null.
		/// </summary>
		private static ConditionalFormattingSpec ReadConditionalFormattingSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}

			ConditionalFormattingSpec spec = new ConditionalFormattingSpec();
			// Minimum and Maximum are assigned through setters that compare the new value with the
			// previous one and may reset the owning visualization's query evaluation.
			spec.Minimum = ReadBoundType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Minimum"), nsResolver);
			spec.Maximum = ReadBoundType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Maximum"), nsResolver);

			// Bands are appended in document order.
			foreach (XPathNavigator bandNode in NativeXmlUtility.SelectNodeList(nav, nsResolver, "Bands", "ConditionalFormattingBand"))
			{
				spec.Bands.Add(ReadConditionalFormattingBandType(bandNode, nsResolver));
			}

			return spec;
		}

		/// <summary>
		/// Reads the header fields, then appends widgets, data sources, global filters and global
		/// variables in document order. Nothing here links widgets to data sources; each nested
		/// reader works only on its own element.
		/// </summary>
		public static DashboardModel ReadDashboardModelType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}

			DashboardModel dashboard = new DashboardModel();
			dashboard.Title = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Title", null));
			dashboard.Description = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Description", null));
			dashboard.ThemeName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ThemeName", null));
			dashboard.CreatedWith = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "CreatedWith", null));
			dashboard.SavedWith = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "SavedWith", null));
			// No fallback is passed for FormatVersion here, unlike the data spec readers, which
			// pass 0.
			dashboard.FormatVersion = NativeXmlUtility.ReadInt(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FormatVersion", null));
			// UseAutoLayout is stored as read, but its getter reports true only once Widgets holds
			// at least one item, and the loop below supplies those items.
			dashboard.UseAutoLayout = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "UseAutoLayout", null));
			dashboard.AutoRefreshInterval = NativeXmlUtility.ReadIntNullable(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "AutoRefreshInterval", null));
			dashboard.PasswordHash = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "PasswordHash", null));
			dashboard.Tags = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Tags", null));

			// Widgets fill the model's Items collection, because the Widgets property returns
			// Items.
			foreach (XPathNavigator widgetNode in NativeXmlUtility.SelectNodeList(nav, nsResolver, "Widgets", "Widget"))
			{
				dashboard.Widgets.Add(ReadWidgetType(widgetNode, nsResolver));
			}

			foreach (XPathNavigator dataSourceNode in NativeXmlUtility.SelectNodeList(nav, nsResolver, "DataSources", "DataSource"))
			{
				// Data source elements are handed to ReadBaseDataSourceType, not to
				// ReadDataSourceType.
				dashboard.DataSources.Add(ReadBaseDataSourceType(dataSourceNode, nsResolver));
			}

			foreach (XPathNavigator globalFilterNode in NativeXmlUtility.SelectNodeList(nav, nsResolver, "GlobalFilters", "GlobalFilter"))
			{
				dashboard.GlobalFilters.Add(ReadGlobalFilterType(globalFilterNode, nsResolver));
			}

			foreach (XPathNavigator globalVariableNode in NativeXmlUtility.SelectNodeList(nav, nsResolver, "GlobalVariables", "GlobalVariable"))
			{
				dashboard.GlobalVariables.Add(ReadGlobalVariableType(globalVariableNode, nsResolver));
			}

			return dashboard;
		}

		private static DashboardRectangle ReadDashboardRectangleType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}

			// Missing coordinates fall back to 0, and the rectangle's getters round each value
			// with RoundLayoutParameter when it is read.
			return new DashboardRectangle()
			{
				X = NativeXmlUtility.ReadDouble(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "X", null), 0d),
				Y = NativeXmlUtility.ReadDouble(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Y", null), 0d),
				Width = NativeXmlUtility.ReadDouble(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Width", null), 0d),
				Height = NativeXmlUtility.ReadDouble(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Height", null), 0d)
			};
		}

		/// <summary>
		/// Reads the filter id and the field name that bind a data-based global filter.
		/// </summary>
		private static DataBasedGlobalFilterBindingTarget ReadDataBasedGlobalFilterBindingTargetType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}

			return new DataBasedGlobalFilterBindingTarget()
			{
				GlobalFilterId = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "GlobalFilterId", null)),
				GlobalFilterFieldName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "GlobalFilterFieldName", null))
			};
		}

		/// <summary>
		/// Reads the three strings of an input field. Nothing here checks whether InputColumnName
		/// or FixedValue is the one that is set.
		/// </summary>
		private static DataProcessingInputField ReadDataProcessingInputFieldType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}

			return new DataProcessingInputField()
			{
				ResultColumnName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ResultColumnName", null)),
				InputColumnName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "InputColumnName", null)),
				FixedValue = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FixedValue", null))
			};
		}

		/// <summary>
		/// DataType goes through the enum reader, and if that yields null the field's getter later
		/// reports string. IsBoolean passes no fallback.
		/// </summary>
		private static DataProcessingOutputField ReadDataProcessingOutputFieldType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}

			return new DataProcessingOutputField()
			{
				OutputColumnName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "OutputColumnName", null)),
				ResultColumnName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ResultColumnName", null)),
				DataType = DashboardEnumDeserialization.ReadDataType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "DataType", null)),
				FeatureName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FeatureName", null)),
				IsBoolean = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "IsBoolean", null)),
				ReferenceColumn = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ReferenceColumn", null))
			};
		}

		private static DataProcessingTask ReadDataProcessingTaskType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}

			// GetXsiType reads the element's xsi:type name, and the string comparisons below are
			// exact and case-sensitive; each match goes to one of three task readers.
			string elementType = NativeXmlUtility.GetXsiType(nav, nsResolver);
			if (elementType == "AmazonMLDataProcessingTaskType")
			{
				return ReadAmazonMLDataProcessingTaskType(nav, nsResolver);
			}
			if (elementType == "AzureMLDataProcessingTaskType")
			{
				return ReadAzureMLDataProcessingTaskType(nav, nsResolver);
			}
			if (elementType == "BigQueryMLDataProcessingTaskType")
			{
				return ReadBigQueryMLDataProcessingTaskType(nav, nsResolver);
			}
			// Any name not matched above throws a plain Exception that includes the name.
			throw new Exception("Invalid element type: " + elementType);
		}

		private static DataSetItem ReadDataSetItemType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}

			// A data set item pairs an alias with a data spec, read through the xsi:type dispatch
			// in ReadDataSpecType.
			return new DataSetItem()
			{
				Alias = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Alias", null)),
				DataSpec = ReadDataSpecType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "DataSpec"), nsResolver)
			};
		}

		private static DataSourceBasedGlobalFilter ReadDataSourceBasedGlobalFilterType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}

			// Six global filter kinds are recognized: ad hoc hierarchy, hierarchical,
			// parameter-based hierarchy, parent-child hierarchy, tabular and Xmla. Anything else
			// throws, as in the task reader.
			string elementType = NativeXmlUtility.GetXsiType(nav, nsResolver);
			if (elementType == "AdHocHierarchyGlobalFilterType")
			{
				return ReadAdHocHierarchyGlobalFilterType(nav, nsResolver);
			}
			if (elementType == "HierarchicalGlobalFilterType")
			{
				return ReadHierarchicalGlobalFilterType(nav, nsResolver);
			}
			if (elementType == "ParameterBasedHierarchyGlobalFilterType")
			{
				return ReadParameterBasedHierarchyGlobalFilterType(nav, nsResolver);
			}
			if (elementType == "ParentChildHierarchyGlobalFilterType")
			{
				return ReadParentChildHierarchyGlobalFilterType(nav, nsResolver);
			}
			if (elementType == "TabularGlobalFilterType")
			{
				return ReadTabularGlobalFilterType(nav, nsResolver);
			}
			if (elementType == "XmlaGlobalFilterType")
			{
				return ReadXmlaGlobalFilterType(nav, nsResolver);
			}
			throw new Exception("Invalid element type: " + elementType);
		}

		private static DataSourceItem ReadDataSourceItemType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}

			// The item's header fields are read first, then the named properties and parameters go
			// into their dictionaries, then the nested resource item is read.
			DataSourceItem item = new DataSourceItem();
			item.Id = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Id", null));
			item.Title = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Title", null));
			item.Description = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Description", null));
			item.Subtitle = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Subtitle", null));
			item.DataSourceId = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "DataSourceId", null));
			item.HasTabularData = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "HasTabularData", null));
			item.HasAsset = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "HasAsset", null));

			foreach (XPathNavigator propertyNode in NativeXmlUtility.SelectNodeList(nav, nsResolver, "Properties", "Property"))
			{
				string propertyName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(propertyNode, nsResolver, "Name", null));
				XPathNavigator valueNode = NativeXmlUtility.SelectSingleNode(propertyNode, nsResolver, "Value");
				if (propertyName != null && valueNode != null)
				{
					ReadObjectInDictionary(item.Properties, propertyName, valueNode, nsResolver);
				}
			}

			// Parameters follow the same rule as properties: entries missing a Name or a Value are
			// skipped.
			foreach (XPathNavigator parameterNode in NativeXmlUtility.SelectNodeList(nav, nsResolver, "Parameters", "Parameter"))
			{
				string parameterName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(parameterNode, nsResolver, "Name", null));
				XPathNavigator valueNode = NativeXmlUtility.SelectSingleNode(parameterNode, nsResolver, "Value");
				if (parameterName != null && valueNode != null)
				{
					ReadObjectInDictionary(item.Parameters, parameterName, valueNode, nsResolver);
				}
			}

			item.ResourceItem = ReadBaseDataSourceItemType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "ResourceItem"), nsResolver);
			return item;
		}

		private static DataSource ReadDataSourceType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}

			// A plain data source has only a header and properties; no parameters, join expression
			// or data set items are read.
			DataSource dataSource = new DataSource();
			dataSource.Id = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Id", null));
			dataSource.Provider = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Provider", null));
			dataSource.Description = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Description", null));
			dataSource.Subtitle = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Subtitle", null));

			foreach (XPathNavigator propertyNode in NativeXmlUtility.SelectNodeList(nav, nsResolver, "Properties", "Property"))
			{
				string propertyName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(propertyNode, nsResolver, "Name", null));
				XPathNavigator valueNode = NativeXmlUtility.SelectSingleNode(propertyNode, nsResolver, "Value");
				if (propertyName != null && valueNode != null)
				{
					ReadObjectInDictionary(dataSource.Properties, propertyName, valueNode, nsResolver);
				}
			}

			return dataSource;
		}

		private static DataSpecBindings ReadDataSpecBindingsType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}

			DataSpecBindings bindings = new DataSpecBindings();
			// UrlBinding stays null when its element is absent, and each Binding element is
			// appended to Bindings.
			bindings.UrlBinding = ReadUrlBindingType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "UrlBinding"), nsResolver);

			foreach (XPathNavigator bindingNode in NativeXmlUtility.SelectNodeList(nav, nsResolver, "Bindings", "Binding"))
			{
				bindings.Bindings.Add(ReadBindingType(bindingNode, nsResolver));
			}

			return bindings;
		}

		private static DataSpec ReadDataSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}

			// Only four data spec kinds are accepted here (resource, tabular, text box and Xmla);
			// any other xsi:type name throws.
			string elementType = NativeXmlUtility.GetXsiType(nav, nsResolver);
			if (elementType == "ResourceDataSpecType")
			{
				return ReadResourceDataSpecType(nav, nsResolver);
			}
			if (elementType == "TabularDataSpecType")
			{
				return ReadTabularDataSpecType(nav, nsResolver);
			}
			if (elementType == "TextBoxDataSpecType")
			{
				return ReadTextBoxDataSpecType(nav, nsResolver);
			}
			if (elementType == "XmlaDataSpecType")
			{
				return ReadXmlaDataSpecType(nav, nsResolver);
			}
			throw new Exception("Invalid element type: " + elementType);
		}

		/// <summary>
		/// Reads only the date format string; custom and predefined formats are not told apart
		/// here.
		/// </summary>
		private static DateFormattingSpec ReadDateFormattingSpecType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}

			return new DateFormattingSpec()
			{
				DateFormat = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "DateFormat", null))
			};
		}

		private static DateGlobalFilterBindingTarget ReadDateGlobalFilterBindingTargetType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}

			// The id is not read from the XML but fixed to MainDateGlobalFilterId. The target's
			// setter ignores the assignment anyway, because its getter always returns that id.
			return new DateGlobalFilterBindingTarget()
			{
				GlobalFilterFieldName = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "GlobalFilterFieldName", null)),
				GlobalFilterId = DateGlobalFilter.MainDateGlobalFilterId
			};
		}

		private static DateGlobalFilter ReadDateGlobalFilterType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}

			// IncludeToday falls back to true. A missing CustomDateRange element assigns null,
			// which the filter's getter later turns into an open range.
			return new DateGlobalFilter()
			{
				Id = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Id", null)),
				Title = NativeXmlUtility.ReadString(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Title", null)),
				RuleType = DashboardEnumDeserialization.ReadDateRuleType(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "RuleType", null)),
				CustomDateRange = ReadDateRangeType(NativeXmlUtility.SelectSingleNode(nav, nsResolver, "CustomDateRange"), nsResolver),
				IncludeToday = NativeXmlUtility.ReadBool(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "IncludeToday", null), true)
			};
		}

		/// <summary>
		/// Returns null, not an empty range, when the element is absent.
		/// </summary>
		private static DateRange ReadDateRangeType(XPathNavigator nav, IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
			{
				return null;
			}

			// Both ends pass through the DateRange setters, which store them as text in a fixed
			// invariant format with milliseconds and the K kind suffix (an offset for local times,
			// Z for UTC, nothing for unspecified). A null end stays null.
			return new DateRange()
			{
				From = NativeXmlUtility.ReadDateTimeNullable(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "From", null)),
				To = NativeXmlUtility.ReadDateTimeNullable(NativeXmlUtility.EvaluateXPath(nav, nsResolver, "To", null))
			};
		}
	}
}
