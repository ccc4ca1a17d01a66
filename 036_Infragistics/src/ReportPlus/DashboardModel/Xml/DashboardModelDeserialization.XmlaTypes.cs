/*
 * Rebuilds XMLA-related dashboard model objects from an XPath navigator positioned on their XML
 * element. Each reader takes that navigator plus a namespace resolver and returns null when the
 * navigator is null. Otherwise it fills a new object by evaluating child paths through
 * NativeXmlUtility and turns enum text into values with DashboardEnumDeserialization. Reading a
 * data spec fans out into the dimension element reader. That reader picks one of four concrete
 * readers by the element's type name, and filter rules pick a number or string rule reader the
 * same way. No state is kept between calls, and an unrecognized type name ends the read with an
 * exception.
 */
using System.Linq;
using System.Xml;
using System.Xml.Schema;
using System.Xml.XPath;
using System;
using System.Xml.Serialization;

namespace Infragistics.ReportPlus.DashboardModel.Xml
{
	/// <summary>
	/// The class is used to deserialize DashboardModel from XML.
	/// </summary>
	public partial class DashboardModelDeserialization
	{
		#region XML deserialization

		/// <summary>
		/// Builds an XmlaDataSpec from its data source item, its bindings, two scalars and five
		/// lists. Rows, Columns, Filters and DataFilters are all read as dimension elements, so any
		/// concrete kind the dispatcher accepts may appear in any of them. Measures use their own
		/// reader and are not checked for a type name.
		/// </summary>
		private static XmlaDataSpec ReadXmlaDataSpecType( XPathNavigator nav, IXmlNamespaceResolver nsResolver )
		{
			// The same null guard opens every reader here. It lets a caller pass a
			// SelectSingleNode result straight in and get null back instead of a half-filled
			// object.
			if ( nav == null )
				return null;
			XmlaDataSpec xmlaDataSpec = new XmlaDataSpec();
			xmlaDataSpec.DataSourceItem = ReadBaseDataSourceItemType( NativeXmlUtility.SelectSingleNode( nav, nsResolver, "DataSourceItem" ), nsResolver );
			// 1440 is passed to ReadInt as the fallback value. The other integer fields in this
			// file use the overload without a fallback, so changing this number affects only
			// Expiration.
			xmlaDataSpec.Expiration = NativeXmlUtility.ReadInt( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "Expiration", null ), 1440 );
			xmlaDataSpec.Bindings = ReadDataSpecBindingsType( NativeXmlUtility.SelectSingleNode( nav, nsResolver, "Bindings" ), nsResolver );
			xmlaDataSpec.ShowGrandTotals = NativeXmlUtility.ReadBool( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "ShowGrandTotals", null ) );
			// Each list is selected by a container name and an item name. One item whose type name
			// the dispatcher does not recognize throws, which abandons the whole spec, not just
			// that row.
			var rows = NativeXmlUtility.SelectNodeList( nav, nsResolver, "Rows", "XmlaDimensionElement" );
			// n captures Count once, and items are appended in the order SelectNodeList returns
			// them, so the model's list order follows that order.
			for ( int i = 0, n = rows.Count; i < n; i++ )
			{
				XPathNavigator tNav = rows[ i ];
				// Add is called right after construction, so XmlaDataSpec must create its Rows,
				// Columns, Measures, Filters and DataFilters lists itself. This reader never
				// assigns those lists, only adds to them.
				xmlaDataSpec.Rows.Add( ReadXmlaDimensionElementType( tNav, nsResolver ) );
			}
			var columns = NativeXmlUtility.SelectNodeList( nav, nsResolver, "Columns", "XmlaDimensionElement" );
			for ( int i = 0, n = columns.Count; i < n; i++ )
			{
				XPathNavigator tNav = columns[ i ];
				xmlaDataSpec.Columns.Add( ReadXmlaDimensionElementType( tNav, nsResolver ) );
			}
			// Every measure item goes straight to ReadXmlaMeasureType with no type name check,
			// unlike the dimension element lists around it.
			var measures = NativeXmlUtility.SelectNodeList( nav, nsResolver, "Measures", "XmlaMeasure" );
			for ( int i = 0, n = measures.Count; i < n; i++ )
			{
				XPathNavigator tNav = measures[ i ];
				xmlaDataSpec.Measures.Add( ReadXmlaMeasureType( tNav, nsResolver ) );
			}
			// Filters and DataFilters use the same item name and the same dispatching reader as
			// Rows and Columns.
			var filters = NativeXmlUtility.SelectNodeList( nav, nsResolver, "Filters", "XmlaDimensionElement" );
			for ( int i = 0, n = filters.Count; i < n; i++ )
			{
				XPathNavigator tNav = filters[ i ];
				xmlaDataSpec.Filters.Add( ReadXmlaDimensionElementType( tNav, nsResolver ) );
			}
			var dataFilters = NativeXmlUtility.SelectNodeList( nav, nsResolver, "DataFilters", "XmlaDimensionElement" );
			for ( int i = 0, n = dataFilters.Count; i < n; i++ )
			{
				XPathNavigator tNav = dataFilters[ i ];
				xmlaDataSpec.DataFilters.Add( ReadXmlaDimensionElementType( tNav, nsResolver ) );
			}
			return xmlaDataSpec;
		}
		
		/// <summary>
		/// Reads a date filter: filter type, selected values, a date rule, a single custom range
		/// child and IncludeToday. It shares the FilterType and SelectedValues reads with
		/// ReadXmlaRegularFilterType, but has a date rule and range where that reader has a
		/// polymorphic rule.
		/// </summary>
		private static XmlaDateFilter ReadXmlaDateFilterType( XPathNavigator nav, IXmlNamespaceResolver nsResolver )
		{
			if ( nav == null )
				return null;
			XmlaDateFilter xmlaDateFilter = new XmlaDateFilter();
			xmlaDateFilter.FilterType = DashboardEnumDeserialization.ReadFilterEnumType( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "FilterType", null ) );
			// Each FilterValue item becomes one entry through ReadFilterValueType, added to a list
			// the XmlaDateFilter already owns.
			var selectedValues = NativeXmlUtility.SelectNodeList( nav, nsResolver, "SelectedValues", "FilterValue" );
			for ( int i = 0, n = selectedValues.Count; i < n; i++ )
			{
				XPathNavigator tNav = selectedValues[ i ];
				xmlaDateFilter.SelectedValues.Add( ReadFilterValueType( tNav, nsResolver ) );
			}
			xmlaDateFilter.RuleType = DashboardEnumDeserialization.ReadDateRuleType( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "RuleType", null ) );
			// CustomDateRange is one child element rather than a list. Whatever SelectSingleNode
			// yields for it is handed to ReadDateRangeType unchanged.
			xmlaDateFilter.CustomDateRange = ReadDateRangeType( NativeXmlUtility.SelectSingleNode( nav, nsResolver, "CustomDateRange" ), nsResolver );
			// IncludeToday is given true as its ReadBool fallback, while most booleans in this
			// file use the overload without one. This call therefore behaves differently from its
			// neighbours when the value is not taken from the XML.
			xmlaDateFilter.IncludeToday = NativeXmlUtility.ReadBool( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "IncludeToday", null ), true );
			return xmlaDateFilter;
		}
		
		/// <summary>
		/// Picks the concrete reader from the element's own type name, so the XML, not the caller,
		/// decides which class is built. For example, a type name of "XmlaSetType" goes to
		/// ReadXmlaSetType, and the resulting XmlaSet is returned typed as XmlaDimensionElement.
		/// All four concrete results convert to that return type.
		/// </summary>
		private static XmlaDimensionElement ReadXmlaDimensionElementType( XPathNavigator nav, IXmlNamespaceResolver nsResolver )
		{
			if ( nav == null )
				return null;
			// The type name is read before any field, so an element with an unknown type name is
			// rejected before any of its contents are read.
			string type = NativeXmlUtility.GetXsiType( nav, nsResolver );
			switch ( type )
			{
				case "XmlaDimensionType": return ReadXmlaDimensionType( nav, nsResolver);
				case "XmlaHierarchyLevelType": return ReadXmlaHierarchyLevelType( nav, nsResolver);
				case "XmlaHierarchyType": return ReadXmlaHierarchyType( nav, nsResolver);
				case "XmlaSetType": return ReadXmlaSetType( nav, nsResolver);
				// A name outside the four cases, including null, lands here, because a switch on a
				// null string takes the default branch. Concatenating null gives just the message
				// prefix. Nothing in this file catches the exception, so it reaches whoever
				// started the read.
				default: throw new Exception( "Invalid element type: " + type );
			}
		}
		
		/// <summary>
		/// Reads the field block that the dimension, hierarchy level, hierarchy and set readers all
		/// repeat line for line. That block runs from UniqueName through the Properties loop.
		/// DefaultHierarchy is the only field read after it here. Each of the four copies reads the
		/// block on its own, so a field added to the shared block must be added to all four readers
		/// to reach every kind.
		/// </summary>
		private static XmlaDimension ReadXmlaDimensionType( XPathNavigator nav, IXmlNamespaceResolver nsResolver )
		{
			if ( nav == null )
				return null;
			XmlaDimension xmlaDimension = new XmlaDimension();
			xmlaDimension.UniqueName = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "UniqueName", null ) );
			xmlaDimension.Caption = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "Caption", null ) );
			xmlaDimension.UserCaption = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "UserCaption", null ) );
			xmlaDimension.DimensionUniqueName = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "DimensionUniqueName", null ) );
			xmlaDimension.DimensionType = DashboardEnumDeserialization.ReadXmlaDimensionEnumType( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "DimensionType", null ) );
			// DrillDownElements and ExpandedItems are assigned whatever ReadArrayOfString returns,
			// replacing any existing value. DrillDownMembers and Properties below are instead
			// added into collections the object already owns.
			xmlaDimension.DrillDownElements = ReadArrayOfString( NativeXmlUtility.SelectSingleNode( nav, nsResolver, "DrillDownElements" ), nsResolver );
			xmlaDimension.Sorting = DashboardEnumDeserialization.ReadSortingType( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "Sorting", null ) );
			xmlaDimension.FieldSortingByLabel = NativeXmlUtility.ReadBool( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "FieldSortingByLabel", null ) );
			xmlaDimension.XmlaFilter = ReadXmlaFilterType( NativeXmlUtility.SelectSingleNode( nav, nsResolver, "XmlaFilter" ), nsResolver );
			// FullyExpandedLevels and DateFiscalYearStartMonth use ReadInt with no fallback
			// argument, so they take that overload's default rather than an explicit value like
			// the 1440 used for Expiration.
			xmlaDimension.FullyExpandedLevels = NativeXmlUtility.ReadInt( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "FullyExpandedLevels", null ) );
			xmlaDimension.ExpandedItems = ReadArrayOfString( NativeXmlUtility.SelectSingleNode( nav, nsResolver, "ExpandedItems" ), nsResolver );
			xmlaDimension.DateAggregationType = DashboardEnumDeserialization.ReadDateAggregationType( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "DateAggregationType", null ) );
			xmlaDimension.DateFiscalYearStartMonth = NativeXmlUtility.ReadInt( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "DateFiscalYearStartMonth", null ) );
			// Each DrillDownMember item is read as an XmlaMember carrying only a UniqueName and a
			// Caption.
			var drillDownMembers = NativeXmlUtility.SelectNodeList( nav, nsResolver, "DrillDownMembers", "DrillDownMember" );
			for ( int i = 0, n = drillDownMembers.Count; i < n; i++ )
			{
				XPathNavigator tNav = drillDownMembers[ i ];
				xmlaDimension.DrillDownMembers.Add( ReadXmlaMemberType( tNav, nsResolver ) );
			}
			// Properties are name and value pairs. A pair lacking a Name value or a Value child is
			// skipped without error, so a malformed entry drops only itself and the rest still
			// load.
			var properties = NativeXmlUtility.SelectNodeList( nav, nsResolver, "Properties", "Property" );
			for ( int i = 0, n = properties.Count; i < n; i++ )
			{
				XPathNavigator pNav = properties[ i ];
				// Name is evaluated against pNav, the current Property element, not the
				// dimension's nav. Using nav here would read a Name under the dimension itself.
				string name = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( pNav, nsResolver, "Name", null ) );
				XPathNavigator vNav = NativeXmlUtility.SelectSingleNode( pNav, nsResolver, "Value" );
				// The Value node itself, not its text, is passed on. ReadObjectInDictionary turns
				// it into an object and stores it in the Properties dictionary under name.
				if (name != null && vNav != null)
					ReadObjectInDictionary( xmlaDimension.Properties, name, vNav, nsResolver );
			}
			xmlaDimension.DefaultHierarchy = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "DefaultHierarchy", null ) );
			return xmlaDimension;
		}
		
		/// <summary>
		/// Dispatches a filter rule on its type name to one of two concrete readers. Any other
		/// name, null included, throws with the same message form as the dimension element
		/// dispatcher.
		/// </summary>
		private static XmlaFilterRule ReadXmlaFilterRuleType( XPathNavigator nav, IXmlNamespaceResolver nsResolver )
		{
			if ( nav == null )
				return null;
			string type = NativeXmlUtility.GetXsiType( nav, nsResolver );
			switch ( type )
			{
				case "XmlaNumberFilterRuleType": return ReadXmlaNumberFilterRuleType( nav, nsResolver);
				case "XmlaStringFilterRuleType": return ReadXmlaStringFilterRuleType( nav, nsResolver);
				default: throw new Exception( "Invalid element type: " + type );
			}
		}
		
		/// <summary>
		/// Builds an XmlaFilter in one object initializer. Filter comes from ReadFilterType on the
		/// Filter child, DataType and ElementType are enum reads, and IsDynamic uses the ReadBool
		/// overload without a fallback.
		/// </summary>
		private static XmlaFilter ReadXmlaFilterType( XPathNavigator nav, IXmlNamespaceResolver nsResolver )
		{
			if ( nav == null )
				return null;
			return new XmlaFilter()
			{
				Filter = ReadFilterType( NativeXmlUtility.SelectSingleNode( nav, nsResolver, "Filter" ), nsResolver),
				UniqueName = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "UniqueName", null ) ),
				DataType = DashboardEnumDeserialization.ReadDataType( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "DataType", null ) ),
				ElementType = DashboardEnumDeserialization.ReadXmlaElementType( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "ElementType", null ) ),
				IsDynamic = NativeXmlUtility.ReadBool( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "IsDynamic", null ) ),
			};
		}
		
		/// <summary>
		/// Reads a global filter: identity and title, four selection flags and a list of selected
		/// items. It then reads a data source item and the unique names of a dimension, a
		/// hierarchy, a level and a measure. SortByLabel is the one flag given true as its
		/// fallback.
		/// </summary>
		private static XmlaGlobalFilter ReadXmlaGlobalFilterType( XPathNavigator nav, IXmlNamespaceResolver nsResolver )
		{
			if ( nav == null )
				return null;
			XmlaGlobalFilter xmlaGlobalFilter = new XmlaGlobalFilter();
			xmlaGlobalFilter.Id = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "Id", null ) );
			xmlaGlobalFilter.Title = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "Title", null ) );
			xmlaGlobalFilter.IsDynamic = NativeXmlUtility.ReadBool( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "IsDynamic", null ) );
			xmlaGlobalFilter.AllowMultipleSelection = NativeXmlUtility.ReadBool( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "AllowMultipleSelection", null ) );
			xmlaGlobalFilter.AllowEmptySelection = NativeXmlUtility.ReadBool( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "AllowEmptySelection", null ) );
			xmlaGlobalFilter.SortByLabel = NativeXmlUtility.ReadBool( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "SortByLabel", null ), true );
			// Here the item name argument is null and the first argument is "SelectedItem", so
			// these items are selected differently from the container-plus-item lists elsewhere in
			// this file. How null is handled is decided inside SelectNodeList.
			var selectedItems = NativeXmlUtility.SelectNodeList( nav, nsResolver, "SelectedItem", null );
			for ( int i = 0, n = selectedItems.Count; i < n; i++ )
			{
				XPathNavigator tNav = selectedItems[ i ];
				// Each selected item goes through ReadGlobalFilterSelectedItemType and is added to
				// a list the XmlaGlobalFilter already owns.
				xmlaGlobalFilter.SelectedItems.Add( ReadGlobalFilterSelectedItemType( tNav, nsResolver ) );
			}
			xmlaGlobalFilter.DataSourceItem = ReadBaseDataSourceItemType( NativeXmlUtility.SelectSingleNode( nav, nsResolver, "DataSourceItem" ), nsResolver );
			xmlaGlobalFilter.DimensionUniqueName = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "DimensionUniqueName", null ) );
			xmlaGlobalFilter.HierarchyUniqueName = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "HierarchyUniqueName", null ) );
			xmlaGlobalFilter.LevelUniqueName = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "LevelUniqueName", null ) );
			xmlaGlobalFilter.MeasureUniqueName = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "MeasureUniqueName", null ) );
			return xmlaGlobalFilter;
		}
		
		/// <summary>
		/// Reads a hierarchy level: the shared dimension element block, then HierarchyUniqueName,
		/// LevelNumber and Cardinality.
		/// </summary>
		private static XmlaHierarchyLevel ReadXmlaHierarchyLevelType( XPathNavigator nav, IXmlNamespaceResolver nsResolver )
		{
			if ( nav == null )
				return null;
			XmlaHierarchyLevel xmlaHierarchyLevel = new XmlaHierarchyLevel();
			xmlaHierarchyLevel.UniqueName = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "UniqueName", null ) );
			xmlaHierarchyLevel.Caption = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "Caption", null ) );
			xmlaHierarchyLevel.UserCaption = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "UserCaption", null ) );
			xmlaHierarchyLevel.DimensionUniqueName = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "DimensionUniqueName", null ) );
			xmlaHierarchyLevel.DimensionType = DashboardEnumDeserialization.ReadXmlaDimensionEnumType( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "DimensionType", null ) );
			xmlaHierarchyLevel.DrillDownElements = ReadArrayOfString( NativeXmlUtility.SelectSingleNode( nav, nsResolver, "DrillDownElements" ), nsResolver );
			xmlaHierarchyLevel.Sorting = DashboardEnumDeserialization.ReadSortingType( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "Sorting", null ) );
			xmlaHierarchyLevel.FieldSortingByLabel = NativeXmlUtility.ReadBool( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "FieldSortingByLabel", null ) );
			xmlaHierarchyLevel.XmlaFilter = ReadXmlaFilterType( NativeXmlUtility.SelectSingleNode( nav, nsResolver, "XmlaFilter" ), nsResolver );
			xmlaHierarchyLevel.FullyExpandedLevels = NativeXmlUtility.ReadInt( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "FullyExpandedLevels", null ) );
			xmlaHierarchyLevel.ExpandedItems = ReadArrayOfString( NativeXmlUtility.SelectSingleNode( nav, nsResolver, "ExpandedItems" ), nsResolver );
			xmlaHierarchyLevel.DateAggregationType = DashboardEnumDeserialization.ReadDateAggregationType( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "DateAggregationType", null ) );
			// The shared block ends with the DrillDownMembers and Properties loops below. The
			// level-specific fields come after them.
			xmlaHierarchyLevel.DateFiscalYearStartMonth = NativeXmlUtility.ReadInt( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "DateFiscalYearStartMonth", null ) );
			var drillDownMembers = NativeXmlUtility.SelectNodeList( nav, nsResolver, "DrillDownMembers", "DrillDownMember" );
			for ( int i = 0, n = drillDownMembers.Count; i < n; i++ )
			{
				XPathNavigator tNav = drillDownMembers[ i ];
				xmlaHierarchyLevel.DrillDownMembers.Add( ReadXmlaMemberType( tNav, nsResolver ) );
			}
			var properties = NativeXmlUtility.SelectNodeList( nav, nsResolver, "Properties", "Property" );
			for ( int i = 0, n = properties.Count; i < n; i++ )
			{
				XPathNavigator pNav = properties[ i ];
				string name = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( pNav, nsResolver, "Name", null ) );
				XPathNavigator vNav = NativeXmlUtility.SelectSingleNode( pNav, nsResolver, "Value" );
				if (name != null && vNav != null)
					ReadObjectInDictionary( xmlaHierarchyLevel.Properties, name, vNav, nsResolver );
			}
			xmlaHierarchyLevel.HierarchyUniqueName = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "HierarchyUniqueName", null ) );
			xmlaHierarchyLevel.LevelNumber = NativeXmlUtility.ReadInt( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "LevelNumber", null ) );
			// A level's Cardinality is read with plain ReadInt, whereas ReadXmlaHierarchyType uses
			// ReadIntNullable for its Cardinality. The two properties differ in type, so the
			// readers cannot be swapped.
			xmlaHierarchyLevel.Cardinality = NativeXmlUtility.ReadInt( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "Cardinality", null ) );
			return xmlaHierarchyLevel;
		}
		
		/// <summary>
		/// Reads a hierarchy: the shared dimension element block, then Origin, Description, a
		/// nullable Cardinality, DisplayFolder, AllMember and DefaultMember.
		/// </summary>
		private static XmlaHierarchy ReadXmlaHierarchyType( XPathNavigator nav, IXmlNamespaceResolver nsResolver )
		{
			if ( nav == null )
				return null;
			XmlaHierarchy xmlaHierarchy = new XmlaHierarchy();
			xmlaHierarchy.UniqueName = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "UniqueName", null ) );
			xmlaHierarchy.Caption = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "Caption", null ) );
			xmlaHierarchy.UserCaption = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "UserCaption", null ) );
			xmlaHierarchy.DimensionUniqueName = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "DimensionUniqueName", null ) );
			xmlaHierarchy.DimensionType = DashboardEnumDeserialization.ReadXmlaDimensionEnumType( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "DimensionType", null ) );
			xmlaHierarchy.DrillDownElements = ReadArrayOfString( NativeXmlUtility.SelectSingleNode( nav, nsResolver, "DrillDownElements" ), nsResolver );
			xmlaHierarchy.Sorting = DashboardEnumDeserialization.ReadSortingType( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "Sorting", null ) );
			xmlaHierarchy.FieldSortingByLabel = NativeXmlUtility.ReadBool( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "FieldSortingByLabel", null ) );
			xmlaHierarchy.XmlaFilter = ReadXmlaFilterType( NativeXmlUtility.SelectSingleNode( nav, nsResolver, "XmlaFilter" ), nsResolver );
			xmlaHierarchy.FullyExpandedLevels = NativeXmlUtility.ReadInt( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "FullyExpandedLevels", null ) );
			xmlaHierarchy.ExpandedItems = ReadArrayOfString( NativeXmlUtility.SelectSingleNode( nav, nsResolver, "ExpandedItems" ), nsResolver );
			xmlaHierarchy.DateAggregationType = DashboardEnumDeserialization.ReadDateAggregationType( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "DateAggregationType", null ) );
			xmlaHierarchy.DateFiscalYearStartMonth = NativeXmlUtility.ReadInt( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "DateFiscalYearStartMonth", null ) );
			var drillDownMembers = NativeXmlUtility.SelectNodeList( nav, nsResolver, "DrillDownMembers", "DrillDownMember" );
			for ( int i = 0, n = drillDownMembers.Count; i < n; i++ )
			{
				XPathNavigator tNav = drillDownMembers[ i ];
				xmlaHierarchy.DrillDownMembers.Add( ReadXmlaMemberType( tNav, nsResolver ) );
			}
			var properties = NativeXmlUtility.SelectNodeList( nav, nsResolver, "Properties", "Property" );
			for ( int i = 0, n = properties.Count; i < n; i++ )
			{
				XPathNavigator pNav = properties[ i ];
				string name = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( pNav, nsResolver, "Name", null ) );
				XPathNavigator vNav = NativeXmlUtility.SelectSingleNode( pNav, nsResolver, "Value" );
				if (name != null && vNav != null)
					ReadObjectInDictionary( xmlaHierarchy.Properties, name, vNav, nsResolver );
			}
			// Origin is read as a plain int with ReadInt's own default.
			xmlaHierarchy.Origin = NativeXmlUtility.ReadInt( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "Origin", null ) );
			xmlaHierarchy.Description = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "Description", null ) );
			// ReadIntNullable lets this Cardinality hold null, unlike the int Cardinality on
			// hierarchy levels.
			xmlaHierarchy.Cardinality = NativeXmlUtility.ReadIntNullable( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "Cardinality", null ) );
			xmlaHierarchy.DisplayFolder = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "DisplayFolder", null ) );
			xmlaHierarchy.AllMember = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "AllMember", null ) );
			xmlaHierarchy.DefaultMember = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "DefaultMember", null ) );
			return xmlaHierarchy;
		}
		
		/// <summary>
		/// Reads a measure. Flags, names, expression and description come first, then formatting
		/// and conditional formatting through their own readers, then sorting and the same name and
		/// value Properties loop the dimension readers use.
		/// </summary>
		private static XmlaMeasure ReadXmlaMeasureType( XPathNavigator nav, IXmlNamespaceResolver nsResolver )
		{
			if ( nav == null )
				return null;
			XmlaMeasure xmlaMeasure = new XmlaMeasure();
			xmlaMeasure.IsHidden = NativeXmlUtility.ReadBool( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "IsHidden", null ) );
			xmlaMeasure.UniqueName = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "UniqueName", null ) );
			xmlaMeasure.Caption = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "Caption", null ) );
			xmlaMeasure.DisplayFolder = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "DisplayFolder", null ) );
			xmlaMeasure.MeasureGroupName = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "MeasureGroupName", null ) );
			xmlaMeasure.UserCaption = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "UserCaption", null ) );
			xmlaMeasure.IsCalculated = NativeXmlUtility.ReadBool( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "IsCalculated", null ) );
			xmlaMeasure.Expression = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "Expression", null ) );
			// Formatting and ConditionalFormatting are single children. Whatever SelectSingleNode
			// yields for each is passed to its reader unchanged.
			xmlaMeasure.Formatting = ReadFormattingSpecType( NativeXmlUtility.SelectSingleNode( nav, nsResolver, "Formatting" ), nsResolver );
			xmlaMeasure.ConditionalFormatting = ReadConditionalFormattingSpecType( NativeXmlUtility.SelectSingleNode( nav, nsResolver, "ConditionalFormatting" ), nsResolver );
			xmlaMeasure.Description = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "Description", null ) );
			xmlaMeasure.Sorting = DashboardEnumDeserialization.ReadSortingType( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "Sorting", null ) );
			var properties = NativeXmlUtility.SelectNodeList( nav, nsResolver, "Properties", "Property" );
			for ( int i = 0, n = properties.Count; i < n; i++ )
			{
				XPathNavigator pNav = properties[ i ];
				string name = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( pNav, nsResolver, "Name", null ) );
				XPathNavigator vNav = NativeXmlUtility.SelectSingleNode( pNav, nsResolver, "Value" );
				if (name != null && vNav != null)
					ReadObjectInDictionary( xmlaMeasure.Properties, name, vNav, nsResolver );
			}
			return xmlaMeasure;
		}
		
		/// <summary>
		/// Reads a drill down member, which carries only UniqueName and Caption.
		/// </summary>
		private static XmlaMember ReadXmlaMemberType( XPathNavigator nav, IXmlNamespaceResolver nsResolver )
		{
			if ( nav == null )
				return null;
			return new XmlaMember()
			{
				UniqueName = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "UniqueName", null ) ),
				Caption = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "Caption", null ) ),
			};
		}
		
		/// <summary>
		/// Reads a numeric filter rule. Value goes through ReadDoubleNullable, so the rule's Value
		/// can be null.
		/// </summary>
		private static XmlaNumberFilterRule ReadXmlaNumberFilterRuleType( XPathNavigator nav, IXmlNamespaceResolver nsResolver )
		{
			if ( nav == null )
				return null;
			return new XmlaNumberFilterRule()
			{
				RuleType = DashboardEnumDeserialization.ReadNumberRuleType( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "RuleType", null ) ),
				Value = NativeXmlUtility.ReadDoubleNullable( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "Value", null ) ),
			};
		}
		
		/// <summary>
		/// Reads a regular filter: filter type and selected values as in the date filter, plus one
		/// FilterRule child.
		/// </summary>
		private static XmlaRegularFilter ReadXmlaRegularFilterType( XPathNavigator nav, IXmlNamespaceResolver nsResolver )
		{
			if ( nav == null )
				return null;
			XmlaRegularFilter xmlaRegularFilter = new XmlaRegularFilter();
			xmlaRegularFilter.FilterType = DashboardEnumDeserialization.ReadFilterEnumType( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "FilterType", null ) );
			var selectedValues = NativeXmlUtility.SelectNodeList( nav, nsResolver, "SelectedValues", "FilterValue" );
			for ( int i = 0, n = selectedValues.Count; i < n; i++ )
			{
				XPathNavigator tNav = selectedValues[ i ];
				xmlaRegularFilter.SelectedValues.Add( ReadFilterValueType( tNav, nsResolver ) );
			}
			// FilterRule goes through the type dispatcher, so a rule element with an unrecognized
			// type name throws even though the rule is a single child.
			xmlaRegularFilter.FilterRule = ReadXmlaFilterRuleType( NativeXmlUtility.SelectSingleNode( nav, nsResolver, "FilterRule" ), nsResolver );
			return xmlaRegularFilter;
		}
		
		/// <summary>
		/// Reads a set: the shared dimension element block, then HierarchyUniqueName and
		/// DisplayFolder.
		/// </summary>
		private static XmlaSet ReadXmlaSetType( XPathNavigator nav, IXmlNamespaceResolver nsResolver )
		{
			if ( nav == null )
				return null;
			XmlaSet xmlaSet = new XmlaSet();
			xmlaSet.UniqueName = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "UniqueName", null ) );
			xmlaSet.Caption = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "Caption", null ) );
			xmlaSet.UserCaption = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "UserCaption", null ) );
			xmlaSet.DimensionUniqueName = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "DimensionUniqueName", null ) );
			xmlaSet.DimensionType = DashboardEnumDeserialization.ReadXmlaDimensionEnumType( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "DimensionType", null ) );
			xmlaSet.DrillDownElements = ReadArrayOfString( NativeXmlUtility.SelectSingleNode( nav, nsResolver, "DrillDownElements" ), nsResolver );
			xmlaSet.Sorting = DashboardEnumDeserialization.ReadSortingType( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "Sorting", null ) );
			xmlaSet.FieldSortingByLabel = NativeXmlUtility.ReadBool( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "FieldSortingByLabel", null ) );
			xmlaSet.XmlaFilter = ReadXmlaFilterType( NativeXmlUtility.SelectSingleNode( nav, nsResolver, "XmlaFilter" ), nsResolver );
			xmlaSet.FullyExpandedLevels = NativeXmlUtility.ReadInt( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "FullyExpandedLevels", null ) );
			xmlaSet.ExpandedItems = ReadArrayOfString( NativeXmlUtility.SelectSingleNode( nav, nsResolver, "ExpandedItems" ), nsResolver );
			xmlaSet.DateAggregationType = DashboardEnumDeserialization.ReadDateAggregationType( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "DateAggregationType", null ) );
			xmlaSet.DateFiscalYearStartMonth = NativeXmlUtility.ReadInt( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "DateFiscalYearStartMonth", null ) );
			var drillDownMembers = NativeXmlUtility.SelectNodeList( nav, nsResolver, "DrillDownMembers", "DrillDownMember" );
			for ( int i = 0, n = drillDownMembers.Count; i < n; i++ )
			{
				XPathNavigator tNav = drillDownMembers[ i ];
				xmlaSet.DrillDownMembers.Add( ReadXmlaMemberType( tNav, nsResolver ) );
			}
			var properties = NativeXmlUtility.SelectNodeList( nav, nsResolver, "Properties", "Property" );
			for ( int i = 0, n = properties.Count; i < n; i++ )
			{
				XPathNavigator pNav = properties[ i ];
				string name = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( pNav, nsResolver, "Name", null ) );
				XPathNavigator vNav = NativeXmlUtility.SelectSingleNode( pNav, nsResolver, "Value" );
				if (name != null && vNav != null)
					ReadObjectInDictionary( xmlaSet.Properties, name, vNav, nsResolver );
			}
			xmlaSet.HierarchyUniqueName = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "HierarchyUniqueName", null ) );
			xmlaSet.DisplayFolder = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "DisplayFolder", null ) );
			return xmlaSet;
		}
		
		/// <summary>
		/// Reads a string filter rule. Its Value is kept as text through ReadString, unlike the
		/// nullable double on the numeric rule.
		/// </summary>
		private static XmlaStringFilterRule ReadXmlaStringFilterRuleType( XPathNavigator nav, IXmlNamespaceResolver nsResolver )
		{
			if ( nav == null )
				return null;
			return new XmlaStringFilterRule()
			{
				RuleType = DashboardEnumDeserialization.ReadStringRuleType( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "RuleType", null ) ),
				Value = NativeXmlUtility.ReadString( NativeXmlUtility.EvaluateXPath( nav, nsResolver, "Value", null ) ),
			};
		}
		#endregion
	}
}
