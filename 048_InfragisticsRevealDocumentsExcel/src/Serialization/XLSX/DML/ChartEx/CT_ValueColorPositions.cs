/*
 * Groups the min, mid and max color stop positions of a value color scale together with an
 * optional count attribute. Read takes count from the current element, and the stop positions then
 * arrive through SetProperty. Write opens the element, adds count only when it has a value, and
 * leaves the element open for the caller to write the stops. Min and Max share the end-position
 * type, which allows an extreme-value form, while Mid uses the middle-position type.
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
	#region CT_ValueColorPositions Class

	///<summary>
	///Class to represent CT_ValueColorPositions complex type.
	///</summary>
	internal class CT_ValueColorPositions : ISupportSetProperty 
	{
		#region Private Members
		/// <summary>
		/// Set to 2. Neither Read nor Write in this class puts it in place of a missing count.
		/// </summary>
		internal const int DefaultCount = 2;

		private CT_ValueColorEndPosition minField;

		private CT_ValueColorMiddlePosition midField;
		
		private CT_ValueColorEndPosition maxField;
		
		/// <summary>
		/// Null when the count attribute was absent, and Write omits the attribute in that case.
		/// </summary>
		private Nullable<int> countField;

		#endregion // Private Members

		#region Constructors
		public CT_ValueColorPositions()
		{
		}

		#endregion // Constructors

		#region Public Methods

		public CT_ValueColorEndPosition Min 
		{
			get 
			{
				return this.minField;
			}
			set 
			{
				this.minField = value;
			}
		}
		
		public CT_ValueColorMiddlePosition Mid 
		{
			get 
			{
				return this.midField;
			}
			set 
			{
				this.midField = value;
			}
		}
		
		public CT_ValueColorEndPosition Max 
		{
			get 
			{
				return this.maxField;
			}
			set 
			{
				this.maxField = value;
			}
		}
		
		public Nullable<int> Count 
		{
			get 
			{
				return this.countField;
			}
			set 
			{
				this.countField = value;
			}
		}

		#endregion // Public Methods

		#region Methods
		/// <summary>
		/// count is reset to null first, so an element without the attribute leaves it null.
		/// int.Parse accepts negative text such as "-1" and throws on non-numeric text.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out Nullable<int> count)
		{
			count = null;
			foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedAttributeName = attribute.AttributeName;
				string qualifiedAttributeNameString = qualifiedAttributeName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (qualifiedAttributeNameString)
				{
					case "count":
						count = int.Parse(attribute.Value, CultureInfo.InvariantCulture);
						break;
				}
			}
		}
	
		internal static void Write(XmlPartManagerBase partManager, string elementName, Nullable<int> count = null)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "cx");
			string attributeValue = null;
			string valueName = null;
			if (count.HasValue)
			{
				valueName = "count";
				attributeValue = count.Value.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(valueName, attributeValue);
			}
		}

		#endregion Methods
		#region ISupportSetProperty Members

		/// <summary>
		/// The order of calls is whatever the reader delivers, not the Mid, Max, Min order of the
		/// cases. Each id replaces its property, and the as casts store null on a type mismatch.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch(propId)
			{
			case ElementPropertyIds.Mid:
				this.Mid = value as CT_ValueColorMiddlePosition;
				break;
			case ElementPropertyIds.Max:
				this.Max = value as CT_ValueColorEndPosition;
				break;
			case ElementPropertyIds.Min:
				this.Min = value as CT_ValueColorEndPosition;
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

	#endregion // CT_ValueColorPositions Class
}
