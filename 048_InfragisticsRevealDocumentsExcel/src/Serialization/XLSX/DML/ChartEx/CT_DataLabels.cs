/*
 * Represents the data label settings for a whole series: a default position, the shared formatting
 * from ChartExDataLabelBase, and lists of individual CT_DataLabel and CT_DataLabelHidden entries.
 * Read takes only the pos attribute from the current element. Child objects then arrive through
 * SetProperty, which appends label entries to the two lists. Write emits the start tag with an
 * optional pos and leaves the element open for the caller.
 */
#region Using directives
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System.Diagnostics.CodeAnalysis;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml;

#endregion // Using directives

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
	#region CT_DataLabels Class

	///<summary>
	///Class to represent CT_DataLabels complex type.
	///</summary>
	internal class CT_DataLabels : ChartExDataLabelBase, ISupportSetProperty 
	{
		#region Constructors

		
		/// <summary>
		/// Both lists are created here so SetProperty can append to them without null checks. Their
		/// setters are private, so callers add to these instances rather than replace them.
		/// </summary>
		public CT_DataLabels() : base()
		{
			this.DataLabels = new List<CT_DataLabel>();
			this.HiddenDataLabels = new List<CT_DataLabelHidden>();
		}

		#endregion // Constructors

		#region Public Methods
		
		public List<CT_DataLabel> DataLabels { get; private set; }
		
		public List<CT_DataLabelHidden> HiddenDataLabels { get; private set; }

		#endregion // Public Methods

		#region Methods
		internal static void Read(XmlPartManagerBase partManager, out ST_DataLabelPos? pos)
		{
			pos = null;
			foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedAttributeName = attribute.AttributeName;
				string qualifiedAttributeNameString = qualifiedAttributeName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (qualifiedAttributeNameString)
				{
					case "pos":
						pos = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_DataLabelPos>(attribute.Value, ST_DataLabelPos.bestFit);
						break;
				}
			}
		}
	
		internal static void Write(XmlPartManagerBase partManager, string elementName, ST_DataLabelPos? pos = null)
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
		}
		#endregion Methods
	
		#region ISupportSetProperty Members

		/// <summary>
		/// SetPropertyCore from the base class gets the first chance at the id, and the switch runs
		/// only when it returns false. Each DataLabel or DataLabelHidden value is appended, so
		/// repeated children build up in arrival order, and a value of the wrong type adds a null
		/// entry.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			if (this.SetPropertyCore(propId, value))
				return;

			switch(propId)
			{
			case ElementPropertyIds.DataLabel:
				this.DataLabels.Add(value as CT_DataLabel);
				break;
			case ElementPropertyIds.DataLabelHidden:
				this.HiddenDataLabels.Add(value as CT_DataLabelHidden);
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

	#endregion // CT_DataLabels Class
}
