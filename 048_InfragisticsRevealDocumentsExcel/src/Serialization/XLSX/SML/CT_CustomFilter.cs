/*
 * Reads and writes a custom filter element's operator and val attributes through a part manager,
 * and also offers instance properties of the same shape. Read walks the current element's
 * attributes, matches each by its strict qualified name against SMLAttributes, and fills two out
 * parameters; Write opens the named element and adds only the attributes whose values are
 * non-null.
 */
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
	internal class CT_CustomFilter
	{
		#region Member Variables

		private ST_FilterOperator DefaultOperator = ST_FilterOperator.ST_FilterOperator_lessThanOrEqual;  // From ST_FilterOperator.


		private string valField;

		#endregion //Member Variables

		#region Constructor

		public CT_CustomFilter()
		{
		}

		#endregion //Constructor

		#region Members

		#region Operator

		public ST_FilterOperator? Operator
		{
			get;
			set;
		}

		#endregion //Operator

		#region Val

		public string Val
		{
			get;
			set;
		}

		#endregion //Val


		#endregion //Members

		#region Methods

		#region ToString

		/// <summary>
		/// Returns the runtime type's name, so a subclass instance reports its own name instead of
		/// CT_CustomFilter.
		/// </summary>
		public override string ToString()
		{
			Type type = this.GetType();

			if (type != null)
				return type.Name;

			return base.ToString();
		}

		#endregion //ToString

		#region Read

		internal static void Read(XmlPartManagerBase partManager, out ST_FilterOperator? @operator, out string val)
		{
			// Initialize the fields
			@operator = default(ST_FilterOperator?);
			val = null;

			// Attributes with any other name fall through the switch and are ignored; if one name
			// occurs twice, the later value overwrites the earlier, and a missing one leaves its
			// output null.
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qni = attributeValue.AttributeName;

				switch (qni.GetStrictQualifiedName(partManager.DocumentManager))
				{
					case SMLAttributes.@operator:
						// The raw text goes to the shared enum parser, with
						// ST_FilterOperator_equal passed as its second argument.
						@operator = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_FilterOperator>(attributeValue.Value, ST_FilterOperator.ST_FilterOperator_equal);
						break;

					case SMLAttributes.val:
						val = attributeValue.Value;
						break;					
				}

			}

		}

		#endregion //Read

		#region Write

		internal static void Write(XmlPartManagerBase partManager, string elementName, ST_FilterOperator? @operator, string val)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName);

			string attributeValue = null;
			string attributeName = null;

			// A null operator writes no operator attribute; val follows the same rule below, but
			// an empty string val is not null and is still written.
			if (@operator != null)
			{
				attributeName = SMLAttributes.@operator;
				attributeValue = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_FilterOperator>(@operator.Value);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
			}

			if (val != null)
			{
				attributeName = SMLAttributes.val;
				attributeValue = val;
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
			}


		}
		#endregion //Write

		#endregion //Methods
	}
}
