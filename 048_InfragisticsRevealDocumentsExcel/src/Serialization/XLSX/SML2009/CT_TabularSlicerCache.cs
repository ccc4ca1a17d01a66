/*
 * Represents a tabular slicer cache element: its items, an extension list, a required pivot cache
 * id and four optional attributes for sort order, custom list sort, show missing and cross filter.
 * The static Read collects the five attributes from the current element into out parameters. Write
 * writes them onto a newly opened element, skipping any nullable value that is null but always
 * writing pivotCacheId. Read yields pivotCacheId, sortOrder, customListSort, showMissing,
 * crossFilter, whereas Write takes crossFilter, customListSort, showMissing, sortOrder,
 * pivotCacheId, so arguments must be matched by name. These methods do not handle the items or the
 * extension list.
 */
using Infragistics.Reveal.Documents.Excel.Documents;
using Infragistics.Reveal.Documents.Excel.Serialization.ECMA;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Helpers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Namespaces;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.ConditionalFormatting;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.PivotTable;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.Workbook;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.Worksheet;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.WML;
using Infragistics.Reveal.Documents.Excel.Utilities;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;
using System.Xml;


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
	internal class CT_TabularSlicerCache
	{
									
///<summary>
///Default value for CrossFilter.
///</summary>
internal const ST_SlicerCacheCrossFilter DefaultCrossFilter = ST_SlicerCacheCrossFilter.showItemsWithDataAtTop;
								
///<summary>
///Default value for ShowMissing.
///</summary>
internal const bool DefaultShowMissing = true;
								
///<summary>
///Default value for CustomListSort.
///</summary>
internal const bool DefaultCustomListSort = true;
          								
///<summary>
///Default value for SortOrder.
///</summary>
internal const ST_TabularSlicerCacheSortOrder DefaultSortOrder = ST_TabularSlicerCacheSortOrder.ascending;
		/// <summary>
		/// Null until assigned.
		/// </summary>
		private CT_TabularSlicerCacheItems itemsField;

		private CT_ExtensionList extLstField;

		/// <summary>
		/// Non-nullable, so it reads as 0 when the attribute is missing and is always written.
		/// </summary>
		private uint pivotCacheIdField;

		private System.Nullable<ST_TabularSlicerCacheSortOrder> sortOrderField;

		/// <summary>
		/// The nullable flags and enums let an absent attribute stay null; Read does not apply the
		/// Default constants above, so callers that need effective values must substitute them.
		/// </summary>
		private System.Nullable<bool> customListSortField;

		private System.Nullable<bool> showMissingField;

		private System.Nullable<ST_SlicerCacheCrossFilter> crossFilterField;

		/// <remarks/>
		public CT_TabularSlicerCache()
		{
		}
		
		/// <summary>
		///Gets or sets the Items element value.
		///</summary>
		public CT_TabularSlicerCacheItems Items
		{
			get
			{
				return this.itemsField;
			}
			set
			{
				this.itemsField = value;
			}
		}

		
		/// <summary>
		///Gets or sets the ExtLst element value.
		///</summary>
		public CT_ExtensionList ExtLst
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

		
		/// <summary>
		///Gets or sets the PivotCacheId attribute value.
		///</summary>
		public uint PivotCacheId
		{
			get
			{
				return this.pivotCacheIdField;
			}
			set
			{
				this.pivotCacheIdField = value;
			}
		}

		
		/// <summary>
		///Gets or sets the SortOrder attribute value.
		///</summary>
		public System.Nullable<ST_TabularSlicerCacheSortOrder> SortOrder
		{
			get
			{
				return this.sortOrderField;
			}
			set
			{
				this.sortOrderField = value;
			}
		}

		
		/// <summary>
		///Gets or sets the CustomListSort attribute value.
		///</summary>
		public System.Nullable<bool> CustomListSort
		{
			get
			{
				return this.customListSortField;
			}
			set
			{
				this.customListSortField = value;
			}
		}

		
		/// <summary>
		///Gets or sets the ShowMissing attribute value.
		///</summary>
		public System.Nullable<bool> ShowMissing
		{
			get
			{
				return this.showMissingField;
			}
			set
			{
				this.showMissingField = value;
			}
		}

		
		/// <summary>
		///Gets or sets the CrossFilter attribute value.
		///</summary>
		public System.Nullable<ST_SlicerCacheCrossFilter> CrossFilter
		{
			get
			{
				return this.crossFilterField;
			}
			set
			{
				this.crossFilterField = value;
			}
		}
				/// <summary>
				/// Every out value starts at its default and is replaced only by a matching
				/// attribute; unrecognised attributes are ignored.
				/// </summary>
				internal static void Read(XmlPartManagerBase partManager, out uint pivotCacheId, out System.Nullable<ST_TabularSlicerCacheSortOrder> sortOrder, out System.Nullable<bool> customListSort, out System.Nullable<bool> showMissing, out System.Nullable<ST_SlicerCacheCrossFilter> crossFilter)
				{			
			pivotCacheId = default(uint);        
			sortOrder = default(System.Nullable<ST_TabularSlicerCacheSortOrder>);        
			customListSort = default(System.Nullable<bool>);        
			showMissing = default(System.Nullable<bool>);        
			crossFilter = default(System.Nullable<ST_SlicerCacheCrossFilter>);
			
			foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				switch(attribute.AttributeName.GetStrictQualifiedName(partManager.DocumentManager))
				{					
					case "pivotCacheId":					
						// Invariant-culture parse; "4" gives 4, and negative or non-numeric text
						// throws and stops the read.
						pivotCacheId = uint.Parse(attribute.Value, System.Globalization.CultureInfo.InvariantCulture);						
						break;					
					case "sortOrder":					
						// ascending is passed to the enum parser as its second argument.
						sortOrder = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_TabularSlicerCacheSortOrder>(attribute.Value, ST_TabularSlicerCacheSortOrder.ascending);						
						break;					
					case "customListSort":					
						// Both boolean attributes, this one and showMissing below, go through
						// ST_OnOff.ParseBool.
						customListSort = ST_OnOff.ParseBool(attribute.Value);						
						break;					
					case "showMissing":					
						showMissing = ST_OnOff.ParseBool(attribute.Value);						
						break;					
					case "crossFilter":					
						// The second argument here is none.
						crossFilter = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_SlicerCacheCrossFilter>(attribute.Value, ST_SlicerCacheCrossFilter.none);						
						break;
				}
			}
		}
		/// <summary>
		/// Attributes come out in parameter order: crossFilter, customListSort, showMissing,
		/// sortOrder, then pivotCacheId.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, System.Nullable<ST_SlicerCacheCrossFilter> crossFilter, System.Nullable<bool> customListSort, System.Nullable<bool> showMissing, System.Nullable<ST_TabularSlicerCacheSortOrder> sortOrder, uint pivotCacheId)
				{			
			string value = null;			
			string attrName = null;						
						
			partManager.XmlWriteManager.WriteStartElement(elementName);
			
			
			if (crossFilter.HasValue == true)
			{
				attrName = "crossFilter";				
				value = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_SlicerCacheCrossFilter>(crossFilter.Value);
				partManager.XmlWriteManager.WriteAttribute(attrName, value);
			}			
			if (customListSort.HasValue == true)
			{
				attrName = "customListSort";				
				// ST_OnOff.ToString renders the flag in the form that ST_OnOff.ParseBool reads
				// back in Read.
				value = ST_OnOff.ToString(customListSort.Value);
				partManager.XmlWriteManager.WriteAttribute(attrName, value);
			}			
			if (showMissing.HasValue == true)
			{
				attrName = "showMissing";				
				value = ST_OnOff.ToString(showMissing.Value);
				partManager.XmlWriteManager.WriteAttribute(attrName, value);
			}			
			if (sortOrder.HasValue == true)
			{
				attrName = "sortOrder";				
				value = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_TabularSlicerCacheSortOrder>(sortOrder.Value);
				partManager.XmlWriteManager.WriteAttribute(attrName, value);
			}			
			// Written even when it is 0; for example, pivotCacheId 0 yields "0".
			attrName = "pivotCacheId";			
			value = System.Xml.XmlConvert.ToString(pivotCacheId);
			partManager.XmlWriteManager.WriteAttribute(attrName, value);			
		}
		
			
	}
}
