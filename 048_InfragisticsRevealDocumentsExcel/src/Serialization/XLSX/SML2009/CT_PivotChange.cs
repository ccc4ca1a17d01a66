/*
 * Models a 2009 pivot change entry with an edit value, tuple items, an extension list and two
 * attributes, allocationMethod and weightExpression. Read scans the current element's attributes
 * into out parameters, and Write opens the named element and emits them. allocationMethod is a
 * plain enum, not a nullable one: Read starts it at equalAllocation and Write always writes it.
 * weightExpression is written only when it is non-null.
 */
using System.Collections.Generic;

using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    #region CT_PivotChange Class

	/// <summary>
	/// Represents CT_PivotChange
	/// </summary>	
	internal class CT_PivotChange
	{
		#region Member Variables

		/// <summary>
		/// Matches the value Read starts with and falls back to. The field below is not initialised
		/// from it.
		/// </summary>
		internal const ST_AllocationMethod DefaultAllocationMethod = ST_AllocationMethod.equalAllocation;
		
		private CT_PivotEditValue editValueField;
		
		private List<string> tupleItemsField;
		
		private CT_ExtensionList extLstField;

		/// <summary>
		/// Not nullable and not set by the constructor, so a new instance holds
		/// default(ST_AllocationMethod) until it is assigned.
		/// </summary>
		private ST_AllocationMethod allocationMethodField;
		
		private string weightExpressionField;
		
		#endregion // Member Variables

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="CT_PivotChange"/> class.
		/// </summary>
		public CT_PivotChange()
		{
		}

		#endregion // Constructor

		#region Properties

		/// <summary>
		/// Gets/Sets the values of the <see cref="CT_PivotEditValue CT_PivotEditValue"/> instance
		/// </summary>
		public CT_PivotEditValue EditValue
		{
			get { return this.editValueField; }
			set { this.editValueField = value; }
		}
	
		/// <summary>
		/// Gets/Sets the value of the <see cref="List&lt;T&gt;"/>
		/// </summary>
		public List<string> TupleItems
		{
			get { return this.tupleItemsField; }
			set { this.tupleItemsField = value; }
		}
	
		/// <summary>
		/// Gets/Sets the values of the <see cref="CT_ExtensionList CT_ExtensionList"/> instance
		/// </summary>
		public CT_ExtensionList ExtLst
		{
			get { return this.extLstField; }
			set { this.extLstField = value; }
		}
	
		/// <summary>
		/// Gets/Sets the value of the allocationMethod attribute
		/// </summary>
		public ST_AllocationMethod AllocationMethod
		{
			get { return this.allocationMethodField; }
			set { this.allocationMethodField = value; }
		}
	
		/// <summary>
		/// Gets/Sets the value of the weightExpression attribute
		/// </summary>
		public string WeightExpression
		{
			get { return this.weightExpressionField; }
			set { this.weightExpressionField = value; }
		}
	
		#endregion // Properties

		#region AttributeMethods

		#region Read

		internal static void Read(XmlPartManagerBase partManager, out ST_AllocationMethod allocationMethod, out string weightExpression)
		{
			// Starts at equalAllocation, so an element without an allocationMethod attribute reads
			// as that value and never as null.
			allocationMethod = ST_AllocationMethod.equalAllocation;
			weightExpression = default(string);

			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedName = attributeValue.AttributeName;
				string name_local = qualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (name_local)
				{
                    case "allocationMethod":
						{
							// The fallback argument is again equalAllocation, the same value as
							// DefaultAllocationMethod.
							allocationMethod = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_AllocationMethod>(attributeValue.Value, ST_AllocationMethod.equalAllocation);
						}
						break;
                    case "weightExpression":
						{
							// Stored as raw text without parsing. If the attribute repeats, the
							// last value wins.
							weightExpression = attributeValue.Value;
						}
						break;
				}
			}
		}

		#endregion Read

		#region Write

		internal static void Write(XmlPartManagerBase partManager, string elementName, string weightExpression, ST_AllocationMethod allocationMethod)
		{
			// Opens the element and leaves it open. The end tag is not written here.
			partManager.XmlWriteManager.WriteStartElement(elementName, null);
			string value = default(string);

			string name_local = null;

			if (weightExpression != null)
			{
				name_local = "weightExpression";
				value = weightExpression;
				partManager.XmlWriteManager.WriteAttribute(name_local, value);
			}

			// Written every time, even when it equals DefaultAllocationMethod, and always after
			// weightExpression. For example, a null weightExpression with equalAllocation gives a
			// single attribute, allocationMethod.
			name_local = "allocationMethod";
			value = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_AllocationMethod>(allocationMethod);
			partManager.XmlWriteManager.WriteAttribute(name_local, value);

		}

		#endregion Write
	
		#endregion AttributeMethods
    }
    #endregion CT_PivotChange Class
}
