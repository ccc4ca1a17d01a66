using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	/// <summary>
	/// (Bubble Sizes Represent Width Or Area).
	/// </summary>
	/// <remarks>
	/// <para class="body">This element specifies the value scheme for the bubble size values that are to be used
	/// for bubbles in a given bubble chart.</para>
	/// <para class="body">[Example: Consider the following
	/// example where a user creates a bubble chart with the bubble sizes representing area. The chart then specifies 
	/// <pre>
	/// &lt;sizeRepresents val="area"/&gt;
	/// </pre>
	/// This example specifies that the bubble sizes represent an area.
	/// </para>
	/// </remarks>
	internal class CT_SizeRepresents
	{
		#region Constants
		/// <summary>
		/// This default is used both when the val attribute is absent and when its text cannot be
		/// parsed as an enum member.
		/// </summary>
		internal const ST_SizeRepresents DefaultVal = ST_SizeRepresents.area;
		#endregion Constants

		#region Member Variables

		private ST_SizeRepresents valField;
		#endregion Member Variables

		#region Contructor
		/// <summary>
		/// 
		/// </summary>
		public CT_SizeRepresents()
		{
		}
		#endregion Contructor

		#region Properties
		/// <summary>
		/// Gets or sets the val.
		/// </summary>
		public ST_SizeRepresents Val
		{
			get
			{
				return this.valField;
			}
			set
			{
				this.valField = value;
			}
		}
		#endregion Properties

		#region Methods
		internal static void Read(XmlPartManagerBase partManager, out ST_SizeRepresents val)
		{
			// The value starts at the default, so an element with no attributes reads as area.
			const ST_SizeRepresents _val = DefaultVal;
			val = _val;

			foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedNameInfo = attribute.AttributeName;
				// The attribute name is compared in its strict qualified form. Only "val" is
				// recognised, and any other attribute is ignored.
				string elementName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

				switch (elementName)
				{
					// <sizeRepresents>
					// custom
					case "val":
						// Unrecognised text falls back to DefaultVal instead of throwing.
						val = NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_SizeRepresents>(attribute.Value, DefaultVal);
						break;

					// </sizeRepresents>
				}
			}
		}

		internal static void Write(XmlPartManagerBase partManager, string elementName, ST_SizeRepresents val)
		{
			// <sizeRepresents>
			partManager.XmlWriteManager.WriteStartElement(elementName, NamespaceDefinitions.DmlChartSpaceNamespace.Prefix);

			// <custom>
			string attributeValue = null;
			string attributeName = null;
			attributeName = "val";
			// The enum is written back as its attribute string. The attribute is always written,
			// even when it equals the default.
			attributeValue = NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_SizeRepresents>(val);
			partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
			// </sizeRepresents>
		}
		#endregion Methods

		#region Object Overrides

		#region ToString
		/// <summary>
		/// Returns the name of the type.
		/// </summary>
		/// <returns></returns>
		public override string ToString()
		{
			Type type = this.GetType();
			return (type != null) ? type.Name : base.ToString();
		}
		#endregion //ToString
		#endregion
	}
}
