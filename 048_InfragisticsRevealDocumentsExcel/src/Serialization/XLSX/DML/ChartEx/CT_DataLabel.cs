/*
 * Models one chart data label in the cx namespace: an index, an optional position, and the
 * formatting it inherits from ChartExDataLabelBase. The static Read takes idx and pos from the
 * current element's attributes, and the caller builds the object from those outputs. Child
 * elements then arrive through SetProperty, one property id at a time. The static Write opens the
 * element and writes pos and then idx as attributes, and it leaves the element open so the caller
 * can add children and close it.
 */
#region Using directives
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System.Diagnostics.CodeAnalysis;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using System.Globalization;
using Infragistics.Reveal.Documents.OfficeOpenXml;

#endregion // Using directives

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
	#region CT_DataLabel Class

	///<summary>
	///Class to represent CT_DataLabel complex type.
	///</summary>
	internal class CT_DataLabel : ChartExDataLabelBase, ISupportSetProperty 
	{
		#region Constructors

		
		public CT_DataLabel() : base()
		{
		}

		#endregion // Constructors

		#region Public Methods
		
		public uint Idx { get; set; }

		#endregion // Public Methods

		#region Methods
		/// <summary>
		/// Both outputs start at their absent-attribute values, so an element without idx reads as
		/// 0 and one without pos stays null. Attributes with other names are skipped. uint.Parse
		/// with the invariant culture throws on text such as "-1" or "x", so a malformed idx ends
		/// the read.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out uint idx, out ST_DataLabelPos? pos)
		{
			idx = default(uint);
			pos = null;
			foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedAttributeName = attribute.AttributeName;
				string qualifiedAttributeNameString = qualifiedAttributeName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (qualifiedAttributeNameString)
				{
					case "idx":
						idx = uint.Parse(attribute.Value, CultureInfo.InvariantCulture);
						break;
					case "pos":
						pos = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_DataLabelPos>(attribute.Value, ST_DataLabelPos.bestFit);
						break;
				}
			}
		}
	
		/// <summary>
		/// pos is written only when it has a value, but this method writes idx in every call, so a
		/// label with Idx 0 still emits idx="0". No end tag is written here.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, ST_DataLabelPos? pos, uint idx)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "cx");
			string value = null;
			string valueName = null;
			if (pos.HasValue)
			{
				valueName = "pos";
				value = XmlNamespaceDefinitionBase.GetEnumAttributeString(pos.Value);
				partManager.XmlWriteManager.WriteAttribute(valueName, value);
			}
			valueName = "idx";
			value = idx.ToString(CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(valueName, value);
		}
		#endregion Methods
	
		#region ISupportSetProperty Members

		/// <summary>
		/// Ids that are not listed have no effect. Because each case uses as, a value of the wrong
		/// type sets the property to null. ExtensionList appends to the inherited ExtLst instead of
		/// replacing it.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch(propId)
			{
			case ElementPropertyIds.NumFmt:
				this.NumFmt = value as CT_NumberFormat;
				break;
			case ElementPropertyIds.SpPr:
				this.SpPr = value as CT_ShapeProperties_DML;
				break;
			case ElementPropertyIds.TxPr:
				this.TxPr = value as CT_TextBody_DML;
				break;
			case ElementPropertyIds.DataVisibilities:
				this.Visibility = value as CT_DataLabelVisibilities;
				break;
			case ElementPropertyIds.Separator:
				this.Separator = value as string;
				break;
			case ElementPropertyIds.ExtensionList:
				this.ExtLst.Add(value as CT_Extension);
				break;
			}
		}

		#endregion // ISupportSetProperty Members

		#region ToString

		/// <summary>
		/// Returns human readable representation of this object.
		/// </summary>
		public override string ToString()
		{
			Type type = this.GetType();
			if (null != type)
				return type.Name;

			return base.ToString();
		}
		#endregion // ToString
	}

	#endregion // CT_DataLabel Class
}
