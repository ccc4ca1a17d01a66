using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	/// <summary>
	/// (Data Point Marker).
	/// </summary>
	/// <remarks>
	/// <para class="body">This element specifies the marker used for data points and the legend on a chart.</para>
	/// <para class="body">[Example: Consider a worksheet with data that specifies a chart with data points
	/// that represent the data points and their associated markers:
	/// <pre>
	/// &lt;marker&gt;
	///   &lt;symbol val="circle"/&gt;
	///   &lt;size val="7"/&gt;
	///   &lt;spPr&gt;
	///     &lt;/a:ln&gt;
	///       &lt;a:solidFill&gt;
	///       &lt;a:srgbClr val="385D8A"/&gt;
	///     &lt;/a:solidFill&gt;
	///   &lt;/a:ln&gt;
	/// &lt;/spPr&gt;
	/// </pre>
	/// This example shows the chart to using fill to set the marker fill color to blue.
	///  </para> 
	/// </remarks>
	/// <seealso cref="CT_Legend"/>
	internal class CT_MarkerStyle
	{
		#region Member Variables
		private ST_MarkerStyle valField;
		#endregion Member Variables

		#region Properties
		/// <summary>
		/// Gets or sets the val.
		/// </summary>
		public ST_MarkerStyle Val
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
		internal static void Read(XmlPartManagerBase partManager, out ST_MarkerStyle val)
		{
			// A missing or unparsable val reads as none.
			val = ST_MarkerStyle.none;

			foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedNameInfo = attribute.AttributeName;
				string elementName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

				switch (elementName)
				{
					// <marker>
					// custom
					case "val":
						// Unknown symbol text falls back to none instead of throwing.
						val = NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_MarkerStyle>(attribute.Value, ST_MarkerStyle.none);
						break;

					// </marker>
				}
			}
		}

		internal static void Write(XmlPartManagerBase partManager, string elementName, ST_MarkerStyle val)
		{
			// <marker>
			partManager.XmlWriteManager.WriteStartElement(elementName, NamespaceDefinitions.DmlChartSpaceNamespace.Prefix);

			// <symbol>
			string attributeValue = null;
			string attributeName = null;
			attributeName = "val";
			// The symbol is written as its enum attribute string. The attribute is always written,
			// even when it is none.
			attributeValue = NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_MarkerStyle>(val);
			partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
			// </marker>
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
