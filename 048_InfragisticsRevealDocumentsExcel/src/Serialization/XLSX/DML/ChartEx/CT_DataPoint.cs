/*
 * Represents one styled data point in a series, identified by idx and carrying optional shape
 * properties plus extension entries. Read takes idx from the current element's attributes.
 * SetProperty then attaches the spPr child and appends extensions. Write opens the element with
 * its idx attribute and leaves it open for the caller to finish.
 */
#region Using directives
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System.Diagnostics.CodeAnalysis;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using System.Globalization;
using Infragistics.Reveal.Documents.OfficeOpenXml;

#endregion // Using directives

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
	#region CT_DataPoint Class

	///<summary>
	///Class to represent CT_DataPoint complex type.
	///</summary>
	internal class CT_DataPoint : ISupportSetProperty 
	{
		#region Private Members

		private uint idxField;

		#endregion // Private Members

		#region Constructors

		
		public CT_DataPoint()
		{
			// ExtLst is created up front because SetProperty appends to it and its setter is
			// private.
			this.ExtLst = new List<CT_Extension>();
		}

		#endregion // Constructors

		#region Public Methods

		public CT_ShapeProperties_DML SpPr { get; set; }

		public List<CT_Extension> ExtLst { get; private set; }

		public uint Idx 
		{
			get 
			{
				return this.idxField;
			}
			set 
			{
				this.idxField = value;
			}
		}
		#endregion // Public Methods

		#region Methods
		/// <summary>
		/// idx starts at 0, so an element without the attribute reads as point 0. A non-numeric or
		/// negative value makes uint.Parse throw.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out uint idx)
		{
			idx = default(uint);
			foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedAttributeName = attribute.AttributeName;
				string qualifiedAttributeNameString = qualifiedAttributeName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (qualifiedAttributeNameString)
				{
					case "idx":
						idx = uint.Parse(attribute.Value, CultureInfo.InvariantCulture);
						break;
				}
			}
		}
	
		/// <summary>
		/// idx is formatted with the invariant culture and written in every call; for example, 12
		/// becomes idx="12".
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, uint idx)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "cx");
			string value = null;
			string valueName = null;
			valueName = "idx";
			value = idx.ToString(CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(valueName, value);
		}
		#endregion Methods
	
		#region ISupportSetProperty Members

		/// <summary>
		/// An ExtensionList id appends, while SpPr replaces any earlier value; ids that are not
		/// listed are ignored.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch(propId)
			{
			case ElementPropertyIds.ExtensionList:
				this.ExtLst.Add(value as CT_Extension);
				break;
			case ElementPropertyIds.SpPr:
				this.SpPr = value as CT_ShapeProperties_DML;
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

	#endregion // CT_DataPoint Class
}
