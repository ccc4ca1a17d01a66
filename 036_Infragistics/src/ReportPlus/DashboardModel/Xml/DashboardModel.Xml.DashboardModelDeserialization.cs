/*
 * Turns dashboard XML into Reveal data-layer objects by walking an XPathNavigator. Each Read*Type
 * method takes a navigator on one element plus the namespace resolver, returns null when the
 * navigator is null, and otherwise fills a new object from values found relative to that element.
 * Scalars go through NativeXmlUtility and enums through DashboardEnumDeserialization, while nested
 * elements and repeated children go back into the matching reader, so one call builds a whole
 * subtree. Abstract base types are read by dispatch methods that pick a concrete reader from the
 * element's xsi type and throw on any name they do not list. The resolver is passed down unchanged
 * through every call.
 */
using System;
using System.Xml;
using System.Xml.XPath;
using System.Collections.Generic;
using Core.NetStandard;
using Newtonsoft.Json.Linq;
using System.IO;
using System.IO.Compression;
using System.Linq;
using Infragistics.Reveal.DataLayer;
using Action = Infragistics.Reveal.DataLayer.Action;
namespace Infragistics.ReportPlus.DashboardModel.Xml
{
	#region public partial class DashboardModelDeserialization
	///<summary>
	/// Reads Dashboard Model from Xml file.
	///</summary>
	public partial class DashboardModelDeserialization
	{
		/// <summary>
		/// Builds an ActionParameter with object-initializer syntax, so all four values are
		/// evaluated from the same element before the object is returned. Type goes through the
		/// enum reader and not ReadString, so its text must be one the enum reader accepts.
		/// </summary>
		private static Infragistics.Reveal.DataLayer.ActionParameter ReadActionParameterType( XPathNavigator nav , IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
				return null;
			// no String constructor
			return new Infragistics.Reveal.DataLayer.ActionParameter
			{
				Namespace = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Namespace", null) )
,				Name = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Name", null) )
,				Type = DashboardEnumDeserialization.ReadActionParameterSourceType( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Type", null) )
,				Value = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Value", null) )
	       	};
		}

		/// <summary>
		/// Reads the trigger and the ordered list of actions that hang off one dashboard element.
		/// ReadActionType is called once per matched child, so actions keep their document order.
		/// </summary>
		private static ActionsModel ReadActionsModelType( XPathNavigator nav , IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
				return null;
			// no String constructor
			ActionsModel resultobj = new ActionsModel();
			// Trigger is read before the list, but the two are independent, so swapping them would
			// not change the result.
			resultobj.Trigger = DashboardEnumDeserialization.ReadActionTriggerType( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Trigger", null) );
			// The container and item names are passed as a pair; an element with no matching
			// children yields an empty list, so the loop simply does not run and Actions keeps
			// whatever a new ActionsModel starts with.
			List<XPathNavigator> colActionsElement = NativeXmlUtility.SelectNodeList( nav, nsResolver, "Actions", "Action");
			for(int i = 0, len = colActionsElement.Count; i < len; i++)
			{
				XPathNavigator elem = colActionsElement[i];
				// Actions is appended to rather than assigned, so a freshly constructed
				// ActionsModel must already hold a non-null list or this call fails.
				resultobj.Actions.Add(ReadActionType( elem, nsResolver));
			}
			return resultobj;
		}

		/// <summary>
		/// Reads one action: its target kind, title, URL and the parameters that are passed along
		/// when it runs. Each parameter element is handed to ReadActionParameterType, which the
		/// ActionsModel reader reaches indirectly through this method.
		/// </summary>
		private static Action ReadActionType( XPathNavigator nav , IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
				return null;
			// no String constructor
			Action resultobj = new Action();
			// The target kind comes from the enum reader; Title and Url are plain strings read
			// from the same element.
			resultobj.Type = DashboardEnumDeserialization.ReadActionTargetType( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Type", null) );
			resultobj.Title = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Title", null) );
			resultobj.Url = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Url", null) );
			// Parameters uses the same container/item pairing as Actions; with three Parameter
			// children, three ActionParameter objects are appended in that order.
			List<XPathNavigator> colParametersElement = NativeXmlUtility.SelectNodeList( nav, nsResolver, "Parameters", "Parameter");
			for(int i = 0, len = colParametersElement.Count; i < len; i++)
			{
				XPathNavigator elem = colParametersElement[i];
				resultobj.Parameters.Add(ReadActionParameterType( elem, nsResolver));
			}
			return resultobj;
		}

		/// <summary>
		/// Reads a table joined into a query: an alias, the data spec that supplies its rows, and
		/// its join conditions.
		/// </summary>
		private static Infragistics.Reveal.DataLayer.AdditionalTable ReadAdditionalTableType( XPathNavigator nav , IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
				return null;
			// no String constructor
			AdditionalTable resultobj = new AdditionalTable();
			resultobj.Alias = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Alias", null) );
			// DataSpec is read through the general ReadDataSpecType, whereas the hierarchy filter
			// reader below asks for a tabular spec directly.
			resultobj.DataSpec = ReadDataSpecType( NativeXmlUtility.SelectSingleNode(nav, nsResolver, "DataSpec"), nsResolver);
			// Unlike the container/item pairs elsewhere, JoinCondition is given with a null second
			// name, so join conditions are selected by a single element name.
			List<XPathNavigator> colJoinConditionElement = NativeXmlUtility.SelectNodeList( nav, nsResolver, "JoinCondition", null);
			for(int i = 0, len = colJoinConditionElement.Count; i < len; i++)
			{
				XPathNavigator elem = colJoinConditionElement[i];
				resultobj.JoinConditions.Add(ReadJoinConditionType( elem, nsResolver));
			}
			return resultobj;
		}

		/// <summary>
		/// Wraps one expanded path, stored as the string array read from the Path child.
		/// </summary>
		private static Infragistics.Reveal.DataLayer.AdHocExpandedElement ReadAdHocExpandedElementType( XPathNavigator nav , IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
				return null;
			// no String constructor
			return new Infragistics.Reveal.DataLayer.AdHocExpandedElement
			{
				Path = ReadArrayOfString( NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Path"), nsResolver)
	       	};
		}

		/// <summary>
		/// Reads a hierarchy field: the chosen field name plus a string array of extra field names
		/// read from AdditionalFields.
		/// </summary>
		private static Infragistics.Reveal.DataLayer.AdHocHierarchyGlobalFilterField ReadAdHocHierarchyGlobalFilterFieldType( XPathNavigator nav , IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
				return null;
			// no String constructor
			return new Infragistics.Reveal.DataLayer.AdHocHierarchyGlobalFilterField
			{
				SelectedFieldName = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "SelectedFieldName", null) )
,				AdditionalFields = ReadArrayOfString( NativeXmlUtility.SelectSingleNode(nav, nsResolver, "AdditionalFields"), nsResolver)
	       	};
		}

		/// <summary>
		/// Reads a hierarchy-based global filter: identity and title, several selection flags, the
		/// selected items, a tabular data spec, the selected field and the ordered hierarchy
		/// fields.
		/// </summary>
		private static Infragistics.Reveal.DataLayer.AdHocHierarchyGlobalFilter ReadAdHocHierarchyGlobalFilterType( XPathNavigator nav , IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
				return null;
			// no String constructor
			AdHocHierarchyGlobalFilter resultobj = new AdHocHierarchyGlobalFilter();
			resultobj.Id = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Id", null) );
			resultobj.Title = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Title", null) );
			// IsDynamic and the two Allow flags use the one-argument ReadBool.
			resultobj.IsDynamic = NativeXmlUtility.ReadBool( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "IsDynamic", null) );
			resultobj.AllowMultipleSelection = NativeXmlUtility.ReadBool( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "AllowMultipleSelection", null) );
			resultobj.AllowEmptySelection = NativeXmlUtility.ReadBool( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "AllowEmptySelection", null) );
			// SortByLabel is the only flag here read with an explicit true argument, so its
			// handling of an absent value can differ from the three flags above.
			resultobj.SortByLabel = NativeXmlUtility.ReadBool( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "SortByLabel", null), true);
			// SelectedItem, like JoinCondition, is selected with a null second name; each match
			// becomes one selected item, in document order.
			List<XPathNavigator> colSelectedItemElement = NativeXmlUtility.SelectNodeList( nav, nsResolver, "SelectedItem", null);
			for(int i = 0, len = colSelectedItemElement.Count; i < len; i++)
			{
				XPathNavigator elem = colSelectedItemElement[i];
				resultobj.SelectedItems.Add(ReadGlobalFilterSelectedItemType( elem, nsResolver));
			}
			// The data spec is read as a tabular spec directly, with no xsi type dispatch.
			resultobj.DataSpec = ReadTabularDataSpecType( NativeXmlUtility.SelectSingleNode(nav, nsResolver, "DataSpec"), nsResolver);
			resultobj.SelectedFieldName = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "SelectedFieldName", null) );
			// HierarchyFields uses a container/item pair; each HierarchyField element goes to
			// ReadAdHocHierarchyGlobalFilterFieldType, so a filter with a two-level hierarchy ends
			// up with two field objects.
			List<XPathNavigator> colHierarchyFieldsElement = NativeXmlUtility.SelectNodeList( nav, nsResolver, "HierarchyFields", "HierarchyField");
			for(int i = 0, len = colHierarchyFieldsElement.Count; i < len; i++)
			{
				XPathNavigator elem = colHierarchyFieldsElement[i];
				resultobj.HierarchyFields.Add(ReadAdHocHierarchyGlobalFilterFieldType( elem, nsResolver));
			}
			return resultobj;
		}

		/// <summary>
		/// Reads an Amazon ML processing task: input fields, output fields, a name/value parameter
		/// dictionary, and the endpoint URL and key. The Azure and BigQuery readers below share the
		/// same first three steps.
		/// </summary>
		private static Infragistics.Reveal.DataLayer.AmazonMLDataProcessingTask ReadAmazonMLDataProcessingTaskType( XPathNavigator nav , IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
				return null;
			// no String constructor
			AmazonMLDataProcessingTask resultobj = new AmazonMLDataProcessingTask();
			// Input and output fields both use the item name Field but sit under different
			// containers, so the container name alone keeps the two lists apart.
			List<XPathNavigator> colInputFieldsElement = NativeXmlUtility.SelectNodeList( nav, nsResolver, "InputFields", "Field");
			for(int i = 0, len = colInputFieldsElement.Count; i < len; i++)
			{
				XPathNavigator elem = colInputFieldsElement[i];
				resultobj.InputFields.Add(ReadDataProcessingInputFieldType( elem, nsResolver));
			}
			List<XPathNavigator> colOutputFieldsElement = NativeXmlUtility.SelectNodeList( nav, nsResolver, "OutputFields", "Field");
			for(int i = 0, len = colOutputFieldsElement.Count; i < len; i++)
			{
				XPathNavigator elem = colOutputFieldsElement[i];
				resultobj.OutputFields.Add(ReadDataProcessingOutputFieldType( elem, nsResolver));
			}
			// Parameters fill a dictionary rather than a list: each Parameter supplies its key
			// from Name and its value from the Value child.
			List<XPathNavigator> colParametersElement = NativeXmlUtility.SelectNodeList( nav, nsResolver, "Parameters", "Parameter");
			for(int i = 0, len = colParametersElement.Count; i < len; i++)
			{
				XPathNavigator elem = colParametersElement[i];
				// The key is read as a string from the parameter element itself, not from the task
				// element.
				string key = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath(elem, nsResolver, "Name", null) ) ;
				XPathNavigator childelem = NativeXmlUtility.SelectSingleNode(elem, nsResolver, "Value");
				// A parameter lacking a key or a Value child is skipped without error, so of three
				// parameters where one has no Name, only two reach ReadObjectInDictionary.
				if(key != null && childelem != null)
				{
					ReadObjectInDictionary(resultobj.Parameters, key, childelem, nsResolver);
				}
			}
			// Url and Key are read after the collections; the order does not matter because each
			// read is independent.
			resultobj.Url = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Url", null) );
			resultobj.Key = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Key", null) );
			return resultobj;
		}

		/// <summary>
		/// Builds an asset data spec whose only member is the URL column, read as a tabular column
		/// spec.
		/// </summary>
		private static Infragistics.Reveal.DataLayer.AssetVisualizationDataSpec ReadAssetVisualizationDataSpecType( XPathNavigator nav , IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
				return null;
			// no String constructor
			return new Infragistics.Reveal.DataLayer.AssetVisualizationDataSpec
			{
				UrlColumn = ReadTabularColumnSpecType( NativeXmlUtility.SelectSingleNode(nav, nsResolver, "UrlColumn"), nsResolver)
	       	};
		}

		/// <summary>
		/// Reads asset display settings; ZoomEnabled uses the one-argument ReadBool, and UrlColumn
		/// here is a plain string, unlike the column spec object in the data spec above.
		/// </summary>
		private static Infragistics.Reveal.DataLayer.AssetVisualizationSettings ReadAssetVisualizationSettingsType( XPathNavigator nav , IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
				return null;
			// no String constructor
			return new Infragistics.Reveal.DataLayer.AssetVisualizationSettings
			{
				VisualizationType = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "VisualizationType", null) )
,				ContentMode = DashboardEnumDeserialization.ReadContentModeType( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ContentMode", null) )
,				ZoomEnabled = NativeXmlUtility.ReadBool( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ZoomEnabled", null) )
,				UrlColumn = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "UrlColumn", null) )
	       	};
		}

		/// <summary>
		/// Reads an Azure ML processing task; the field lists and parameter dictionary follow the
		/// same steps as the Amazon reader.
		/// </summary>
		private static Infragistics.Reveal.DataLayer.AzureMLDataProcessingTask ReadAzureMLDataProcessingTaskType( XPathNavigator nav , IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
				return null;
			// no String constructor
			AzureMLDataProcessingTask resultobj = new AzureMLDataProcessingTask();
			List<XPathNavigator> colInputFieldsElement = NativeXmlUtility.SelectNodeList( nav, nsResolver, "InputFields", "Field");
			for(int i = 0, len = colInputFieldsElement.Count; i < len; i++)
			{
				XPathNavigator elem = colInputFieldsElement[i];
				resultobj.InputFields.Add(ReadDataProcessingInputFieldType( elem, nsResolver));
			}
			List<XPathNavigator> colOutputFieldsElement = NativeXmlUtility.SelectNodeList( nav, nsResolver, "OutputFields", "Field");
			for(int i = 0, len = colOutputFieldsElement.Count; i < len; i++)
			{
				XPathNavigator elem = colOutputFieldsElement[i];
				resultobj.OutputFields.Add(ReadDataProcessingOutputFieldType( elem, nsResolver));
			}
			// The same skip rule applies: a parameter enters the dictionary only if both its Name
			// and its Value child are found.
			List<XPathNavigator> colParametersElement = NativeXmlUtility.SelectNodeList( nav, nsResolver, "Parameters", "Parameter");
			for(int i = 0, len = colParametersElement.Count; i < len; i++)
			{
				XPathNavigator elem = colParametersElement[i];
				string key = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath(elem, nsResolver, "Name", null) ) ;
				XPathNavigator childelem = NativeXmlUtility.SelectSingleNode(elem, nsResolver, "Value");
				if(key != null && childelem != null)
				{
					ReadObjectInDictionary(resultobj.Parameters, key, childelem, nsResolver);
				}
			}
			// Beyond Url and Key, this task also carries a metadata URL and the input and output
			// attribute names.
			resultobj.Url = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Url", null) );
			resultobj.MetadataUrl = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "MetadataUrl", null) );
			resultobj.Key = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Key", null) );
			resultobj.InputAttributeName = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "InputAttributeName", null) );
			resultobj.OutputAttributeName = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "OutputAttributeName", null) );
			return resultobj;
		}

		/// <summary>
		/// Picks the concrete band reader from the xsi type: ConditionalFormattingBandType or
		/// GaugeBandType. Any other name throws an Exception whose message ends with that name.
		/// </summary>
		private static Infragistics.Reveal.DataLayer.BandBase ReadBandBaseType( XPathNavigator nav , IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
				return null;
			// no String constructor
			string xsiType = NativeXmlUtility.GetXsiType(nav, nsResolver);
			// Names are compared with exact, case-sensitive string equality, so a type with
			// different casing or a namespace prefix falls through to the throw.
			if(xsiType == "ConditionalFormattingBandType")
			    return ReadConditionalFormattingBandType(nav, nsResolver);
			else if(xsiType == "GaugeBandType")
			    return ReadGaugeBandType(nav, nsResolver);
			else
			    throw new Exception("Invalid element type: " + xsiType);
		}

		/// <summary>
		/// Dispatches a column spec to the dimension, measure or tabular reader by xsi type and
		/// throws on any other type. The list readers below call the concrete readers directly and
		/// bypass this check.
		/// </summary>
		private static Infragistics.Reveal.DataLayer.BaseColumnSpec ReadBaseColumnSpecType( XPathNavigator nav , IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
				return null;
			// no String constructor
			string xsiType = NativeXmlUtility.GetXsiType(nav, nsResolver);
			// A null navigator has already returned null above, so reaching here means an element
			// exists and must carry one of the three listed types.
			if(xsiType == "DimensionColumnSpecType")
			    return ReadDimensionColumnSpecType(nav, nsResolver);
			else if(xsiType == "MeasureColumnSpecType")
			    return ReadMeasureColumnSpecType(nav, nsResolver);
			else if(xsiType == "TabularColumnSpecType")
			    return ReadTabularColumnSpecType(nav, nsResolver);
			else
			    throw new Exception("Invalid element type: " + xsiType);
		}

		/// <summary>
		/// Dispatches a data source item to the composite or plain reader by xsi type and throws
		/// for anything else.
		/// </summary>
		private static Infragistics.Reveal.DataLayer.BaseDataSourceItem ReadBaseDataSourceItemType( XPathNavigator nav , IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
				return null;
			// no String constructor
			string xsiType = NativeXmlUtility.GetXsiType(nav, nsResolver);
			if(xsiType == "CompositeDataSourceItemType")
			    return ReadCompositeDataSourceItemType(nav, nsResolver);
			else if(xsiType == "DataSourceItemType")
			    return ReadDataSourceItemType(nav, nsResolver);
			else
			    throw new Exception("Invalid element type: " + xsiType);
		}

		/// <summary>
		/// The only public reader shown: it is the entry point for reading a data source from
		/// outside this class, returning null for a null navigator and throwing for an unlisted xsi
		/// type.
		/// </summary>
		public static Infragistics.Reveal.DataLayer.BaseDataSource ReadBaseDataSourceType( XPathNavigator nav , IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
				return null;
			// no String constructor
			string xsiType = NativeXmlUtility.GetXsiType(nav, nsResolver);
			// A composite type is tested before the plain type; since the comparisons are exact,
			// the order does not change the outcome.
			if(xsiType == "CompositeDataSourceType")
			    return ReadCompositeDataSourceType(nav, nsResolver);
			else if(xsiType == "DataSourceType")
			    return ReadDataSourceType(nav, nsResolver);
			else
			    throw new Exception("Invalid element type: " + xsiType);
		}

		/// <summary>
		/// Reads a BigQuery ML processing task: the shared field-list and parameter steps, then the
		/// model id.
		/// </summary>
		private static Infragistics.Reveal.DataLayer.BigQueryMLDataProcessingTask ReadBigQueryMLDataProcessingTaskType( XPathNavigator nav , IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
				return null;
			// no String constructor
			BigQueryMLDataProcessingTask resultobj = new BigQueryMLDataProcessingTask();
			List<XPathNavigator> colInputFieldsElement = NativeXmlUtility.SelectNodeList( nav, nsResolver, "InputFields", "Field");
			for(int i = 0, len = colInputFieldsElement.Count; i < len; i++)
			{
				XPathNavigator elem = colInputFieldsElement[i];
				resultobj.InputFields.Add(ReadDataProcessingInputFieldType( elem, nsResolver));
			}
			List<XPathNavigator> colOutputFieldsElement = NativeXmlUtility.SelectNodeList( nav, nsResolver, "OutputFields", "Field");
			for(int i = 0, len = colOutputFieldsElement.Count; i < len; i++)
			{
				XPathNavigator elem = colOutputFieldsElement[i];
				resultobj.OutputFields.Add(ReadDataProcessingOutputFieldType( elem, nsResolver));
			}
			List<XPathNavigator> colParametersElement = NativeXmlUtility.SelectNodeList( nav, nsResolver, "Parameters", "Parameter");
			for(int i = 0, len = colParametersElement.Count; i < len; i++)
			{
				XPathNavigator elem = colParametersElement[i];
				string key = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath(elem, nsResolver, "Name", null) ) ;
				XPathNavigator childelem = NativeXmlUtility.SelectSingleNode(elem, nsResolver, "Value");
				if(key != null && childelem != null)
				{
					ReadObjectInDictionary(resultobj.Parameters, key, childelem, nsResolver);
				}
			}
			// ModelId is this task's only scalar; it has no Url or Key.
			resultobj.ModelId = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ModelId", null) );
			return resultobj;
		}

		/// <summary>
		/// Chooses between a field source and a parameter source by xsi type; a missing Source
		/// element gives null through the guard, but an unlisted type throws.
		/// </summary>
		private static Infragistics.Reveal.DataLayer.BindingSource ReadBindingSourceType( XPathNavigator nav , IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
				return null;
			// no String constructor
			string xsiType = NativeXmlUtility.GetXsiType(nav, nsResolver);
			if(xsiType == "FieldBindingSourceType")
			    return ReadFieldBindingSourceType(nav, nsResolver);
			else if(xsiType == "ParameterBindingSourceType")
			    return ReadParameterBindingSourceType(nav, nsResolver);
			else
			    throw new Exception("Invalid element type: " + xsiType);
		}

		/// <summary>
		/// Dispatches a binding target to one of three readers: data-based filter, date filter or
		/// global variable. Any other type throws.
		/// </summary>
		private static Infragistics.Reveal.DataLayer.BindingTarget ReadBindingTargetType( XPathNavigator nav , IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
				return null;
			// no String constructor
			string xsiType = NativeXmlUtility.GetXsiType(nav, nsResolver);
			// If the xsi type is null, no comparison matches and the exception message ends with
			// an empty type name.
			if(xsiType == "DataBasedGlobalFilterBindingTargetType")
			    return ReadDataBasedGlobalFilterBindingTargetType(nav, nsResolver);
			else if(xsiType == "DateGlobalFilterBindingTargetType")
			    return ReadDateGlobalFilterBindingTargetType(nav, nsResolver);
			else if(xsiType == "GlobalVariableBindingTargetType")
			    return ReadGlobalVariableBindingTargetType(nav, nsResolver);
			else
			    throw new Exception("Invalid element type: " + xsiType);
		}

		/// <summary>
		/// Builds a binding from a source, an operator and a target. Source and Target go through
		/// the dispatch readers, so an unknown xsi type on either aborts the whole read.
		/// </summary>
		private static Infragistics.Reveal.DataLayer.Binding ReadBindingType( XPathNavigator nav , IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
				return null;
			// no String constructor
			return new Infragistics.Reveal.DataLayer.Binding
			{
				Source = ReadBindingSourceType( NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Source"), nsResolver)
,				Operator = DashboardEnumDeserialization.ReadGlobalFilterBindingOperatorType( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Operator", null) )
,				Target = ReadBindingTargetType( NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Target"), nsResolver)
	       	};
		}

		/// <summary>
		/// Reads a bound as a value kind plus an optional double; the nullable reader lets a bound
		/// exist without a numeric value.
		/// </summary>
		private static Infragistics.Reveal.DataLayer.Bound ReadBoundType( XPathNavigator nav , IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
				return null;
			// no String constructor
			return new Infragistics.Reveal.DataLayer.Bound
			{
				ValueType = DashboardEnumDeserialization.ReadBoundValueType( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ValueType", null) )
,				Value = NativeXmlUtility.ReadDoubleNullable( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "Value", null) )
	       	};
		}

		/// <summary>
		/// Reads a bubble chart data spec: ad hoc settings, expanded paths, row dimensions, one
		/// category, and three measure lists for the X axis, Y axis and radius.
		/// </summary>
		private static Infragistics.Reveal.DataLayer.BubbleVisualizationDataSpec ReadBubbleVisualizationDataSpecType( XPathNavigator nav , IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
				return null;
			// no String constructor
			BubbleVisualizationDataSpec resultobj = new BubbleVisualizationDataSpec();
			// AdHocFields is nullable, while FormatVersion is read with an explicit 0 argument as
			// a non-nullable int.
			resultobj.AdHocFields = NativeXmlUtility.ReadIntNullable( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "AdHocFields", null) );
			// The category reader below uses the same FormatVersion call, so both specs treat this
			// value alike.
			resultobj.FormatVersion = NativeXmlUtility.ReadInt( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FormatVersion", null), 0 );
			List<XPathNavigator> colAdHocExpandedElementsElement = NativeXmlUtility.SelectNodeList( nav, nsResolver, "AdHocExpandedElements", "AdHocExpandedElement");
			for(int i = 0, len = colAdHocExpandedElementsElement.Count; i < len; i++)
			{
				XPathNavigator elem = colAdHocExpandedElementsElement[i];
				resultobj.AdHocExpandedElements.Add(ReadAdHocExpandedElementType( elem, nsResolver));
			}
			// Rows are read with the concrete dimension reader, so no xsi type check runs on them.
			List<XPathNavigator> colRowsElement = NativeXmlUtility.SelectNodeList( nav, nsResolver, "Rows", "Row");
			for(int i = 0, len = colRowsElement.Count; i < len; i++)
			{
				XPathNavigator elem = colRowsElement[i];
				resultobj.Rows.Add(ReadDimensionColumnSpecType( elem, nsResolver));
			}
			// Category is a single child, not a list; a missing Category element is passed on as a
			// null navigator.
			resultobj.Category = ReadDimensionColumnSpecType( NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Category"), nsResolver);
			// XAxis, YAxis and Radius all use the item name Value; only their container separates
			// them, so each measure lands on the axis whose container holds it.
			List<XPathNavigator> colXAxisElement = NativeXmlUtility.SelectNodeList( nav, nsResolver, "XAxis", "Value");
			for(int i = 0, len = colXAxisElement.Count; i < len; i++)
			{
				XPathNavigator elem = colXAxisElement[i];
				resultobj.XAxis.Add(ReadMeasureColumnSpecType( elem, nsResolver));
			}
			List<XPathNavigator> colYAxisElement = NativeXmlUtility.SelectNodeList( nav, nsResolver, "YAxis", "Value");
			for(int i = 0, len = colYAxisElement.Count; i < len; i++)
			{
				XPathNavigator elem = colYAxisElement[i];
				resultobj.YAxis.Add(ReadMeasureColumnSpecType( elem, nsResolver));
			}
			// Radius is a list like the axes, so several measures can be attached to bubble size.
			List<XPathNavigator> colRadiusElement = NativeXmlUtility.SelectNodeList( nav, nsResolver, "Radius", "Value");
			for(int i = 0, len = colRadiusElement.Count; i < len; i++)
			{
				XPathNavigator elem = colRadiusElement[i];
				resultobj.Radius.Add(ReadMeasureColumnSpecType( elem, nsResolver));
			}
			return resultobj;
		}

		/// <summary>
		/// Reads a category chart data spec: the same ad hoc and row steps as the bubble reader,
		/// then one category and a single Values list of measures.
		/// </summary>
		private static Infragistics.Reveal.DataLayer.CategoryVisualizationDataSpec ReadCategoryVisualizationDataSpecType( XPathNavigator nav , IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
				return null;
			// no String constructor
			CategoryVisualizationDataSpec resultobj = new CategoryVisualizationDataSpec();
			resultobj.AdHocFields = NativeXmlUtility.ReadIntNullable( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "AdHocFields", null) );
			resultobj.FormatVersion = NativeXmlUtility.ReadInt( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "FormatVersion", null), 0 );
			List<XPathNavigator> colAdHocExpandedElementsElement = NativeXmlUtility.SelectNodeList( nav, nsResolver, "AdHocExpandedElements", "AdHocExpandedElement");
			for(int i = 0, len = colAdHocExpandedElementsElement.Count; i < len; i++)
			{
				XPathNavigator elem = colAdHocExpandedElementsElement[i];
				resultobj.AdHocExpandedElements.Add(ReadAdHocExpandedElementType( elem, nsResolver));
			}
			List<XPathNavigator> colRowsElement = NativeXmlUtility.SelectNodeList( nav, nsResolver, "Rows", "Row");
			for(int i = 0, len = colRowsElement.Count; i < len; i++)
			{
				XPathNavigator elem = colRowsElement[i];
				resultobj.Rows.Add(ReadDimensionColumnSpecType( elem, nsResolver));
			}
			resultobj.Category = ReadDimensionColumnSpecType( NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Category"), nsResolver);
			// Values uses the same Value item name as the bubble axes, but here every match goes
			// into one list.
			List<XPathNavigator> colValuesElement = NativeXmlUtility.SelectNodeList( nav, nsResolver, "Values", "Value");
			for(int i = 0, len = colValuesElement.Count; i < len; i++)
			{
				XPathNavigator elem = colValuesElement[i];
				resultobj.Values.Add(ReadMeasureColumnSpecType( elem, nsResolver));
			}
			return resultobj;
		}

		/// <summary>
		/// Reads chart settings in one initializer: chart and trendline types, flags, axis field
		/// names, string arrays for series and axes, optional axis limits and indexes, and the
		/// composite chart pair. Three booleans are read with an explicit argument, ShowLegends and
		/// ShowTotalsInTooltip with true and the others with false, and the min/max limits stay
		/// null when the nullable reader finds no value.
		/// </summary>
		private static Infragistics.Reveal.DataLayer.ChartVisualizationSettings ReadChartVisualizationSettingsType( XPathNavigator nav , IXmlNamespaceResolver nsResolver)
		{
			if (nav == null)
				return null;
			// no String constructor
			return new Infragistics.Reveal.DataLayer.ChartVisualizationSettings
			{
				VisualizationType = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "VisualizationType", null) )
,				ChartType = DashboardEnumDeserialization.ReadChartType( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ChartType", null) )
,				AllSeries = NativeXmlUtility.ReadBool( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "AllSeries", null) )
,				ShowLegends = NativeXmlUtility.ReadBool( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ShowLegends", null), true)
,				TrendlineType = DashboardEnumDeserialization.ReadTrendlineType( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "TrendlineType", null) )
,				SingleAxisMode = NativeXmlUtility.ReadBool( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "SingleAxisMode", null) )
,				Financial = ReadFinancialSettingsType( NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Financial"), nsResolver)
,				LabelField = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "LabelField", null) )
,				XAxisField = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "XAxisField", null) )
,				YAxisField = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "YAxisField", null) )
,				ZAxisField = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ZAxisField", null) )
,				ColorAxisField = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ColorAxisField", null) )
,				Series = ReadArrayOfString( NativeXmlUtility.SelectSingleNode(nav, nsResolver, "Series"), nsResolver)
,				LeftAxisFields = ReadArrayOfString( NativeXmlUtility.SelectSingleNode(nav, nsResolver, "LeftAxisFields"), nsResolver)
,				RightAxisFields = ReadArrayOfString( NativeXmlUtility.SelectSingleNode(nav, nsResolver, "RightAxisFields"), nsResolver)
,				LeftAxisLogarithmic = NativeXmlUtility.ReadBool( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "LeftAxisLogarithmic", null) )
,				RightAxisLogarithmic = NativeXmlUtility.ReadBool( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "RightAxisLogarithmic", null) )
,				LabelDisplayMode = DashboardEnumDeserialization.ReadLabelDisplayMode( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "LabelDisplayMode", null) )
,				IsPercentageDistributed = NativeXmlUtility.ReadBoolNullable( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "IsPercentageDistributed", null) )
,				LeftAxisMinValue = NativeXmlUtility.ReadDoubleNullable( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "LeftAxisMinValue", null) )
,				LeftAxisMaxValue = NativeXmlUtility.ReadDoubleNullable( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "LeftAxisMaxValue", null) )
,				RightAxisMinValue = NativeXmlUtility.ReadDoubleNullable( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "RightAxisMinValue", null) )
,				RightAxisMaxValue = NativeXmlUtility.ReadDoubleNullable( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "RightAxisMaxValue", null) )
,				BrushOffsetIndex = NativeXmlUtility.ReadIntNullable( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "BrushOffsetIndex", null) )
,				PieStartPosition = NativeXmlUtility.ReadIntNullable( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "PieStartPosition", null) )
,				ShowTotalsInTooltip = NativeXmlUtility.ReadBool( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ShowTotalsInTooltip", null), true)
,				CompositeChartType1 = DashboardEnumDeserialization.ReadChartType( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "CompositeChartType1", null) )
,				CompositeChartType2 = DashboardEnumDeserialization.ReadChartType( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "CompositeChartType2", null) )
,				CompositeChartTypesSwapped = NativeXmlUtility.ReadBool( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "CompositeChartTypesSwapped", null), false)
,				ShowZeroValuesInLegend = NativeXmlUtility.ReadBool( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "ShowZeroValuesInLegend", null) )
,				YAxisLabelAlignment = DashboardEnumDeserialization.ReadTextAlignment( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "YAxisLabelAlignment", null) )
,				UseCompactLabels = NativeXmlUtility.ReadBool( NativeXmlUtility.EvaluateXPath(nav, nsResolver, "UseCompactLabels", null), false)
	       	};
		}
	}
	#endregion public partial class DashboardModelDeserialization
}
