using System;
using System.Globalization;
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
	internal class CT_MarkerSize
	{
		#region Constants
		/// <summary>
		/// DefaultVal is not used by Read, which returns 0 when the attribute is missing.
		/// </summary>
		internal const byte DefaultVal = 5;
		#endregion Constants

		#region Member Variables

		private byte valField;
		#endregion Member Variables

		#region Contructor
		/// <summary>
		/// 
		/// </summary>
		public CT_MarkerSize()
		{
		}
		#endregion Contructor

		#region Properties
		/// <summary>
		/// Gets or sets the val.
		/// </summary>
		public byte Val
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
		internal static void Read(XmlPartManagerBase partManager, out byte val)
		{
			// The attribute is required, so a missing val yields 0 rather than DefaultVal.
			val = 0;	// Required attribute

			foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedNameInfo = attribute.AttributeName;
				string elementName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

				switch (elementName)
				{
					// <marker>
					// custom
					case "val":
						// Size is held in a byte, so text above 255, negative values or
						// non-numeric text throw here, and the exception is not caught.
						val = byte.Parse(attribute.Value, CultureInfo.InvariantCulture);
						break;

					// </marker>
				}
			}
		}

		internal static void Write(XmlPartManagerBase partManager, string elementName, byte val)
		{
			// <marker>
			partManager.XmlWriteManager.WriteStartElement(elementName, NamespaceDefinitions.DmlChartSpaceNamespace.Prefix);

			// <size>
			string attributeValue = null;
			string attributeName = null;
			attributeName = "val";
			// The value is written with the invariant culture. For example, 7 becomes "7".
			attributeValue = val.ToString(CultureInfo.InvariantCulture);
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
