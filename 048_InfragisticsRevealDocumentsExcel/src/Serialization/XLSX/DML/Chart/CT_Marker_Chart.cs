using System;
using System.Collections.Generic;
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
	internal class CT_Marker_Chart : ISupportSetProperty
	{
		#region Member Variables

		private CT_MarkerStyle symbolField;
		private CT_MarkerSize sizeField;
		private CT_ShapeProperties_DML spPrField;
		private List<CT_Extension> extLstField;
		#endregion Member Variables

		#region Constructor
		/// <summary>
		/// 
		/// </summary>
		public CT_Marker_Chart()
		{
		}
		#endregion Constructor

		#region Properties
		/// <summary>
		/// (Marker Symbol)
		/// </summary>
		public CT_MarkerStyle Symbol
		{
			get
			{
				return this.symbolField;
			}
			set
			{
				this.symbolField = value;
			}
		}
		
		/// <summary>
		/// Marker Size
		/// </summary>
		public CT_MarkerSize Size
		{
			get
			{
				return this.sizeField;
			}
			set
			{
				this.sizeField = value;
			}
		}

		/// <summary>
		/// (Marker Fill And Outline).
		/// </summary>
		/// <remarks>
		/// <para class="body">This element specifies the formatting that should be applied to a specific data marker.
		/// Specifically this allows the application to specify its look and feel when it comes to how the painted 
		/// markers look in the view. [Example: Consider a workbook with a chart where a given data series
		/// has custom formatting applied to it so that its markers look a certain way: 
		/// <pre>
		/// &lt;c:spPr&gt;
		/// &lt;a:ln&gt;
		/// &lt;a:prstDash val="dash"/&gt;
		/// &lt;/a:ln&gt;
		/// &lt;/c:spPr&gt;
		/// </pre>
		/// In this example the line has the appearance that it will have dashed segments when it is rendered to
		/// the end user.</para>
		/// </remarks>
		public CT_ShapeProperties_DML SpPr
		{
			get
			{
				return this.spPrField;
			}
			set
			{
				this.spPrField = value;
			}
		}
	
		/// <summary>
		/// (Extensions)
		/// </summary>
		public List<CT_Extension> ExtLst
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
		#endregion Properties

		#region SetProperty
		/// <summary>
		/// Sets a child element property on the element.
		/// </summary>
		/// <param name="propId">The id of the property to set.</param>
		/// <param name="value">The value to set.</param>
		public void SetProperty(ElementPropertyIds propId, object value)
		{

			// Marker children replace their property. Ids not listed here are ignored without
			// error.
			switch (propId)
			{
					
				case ElementPropertyIds.Unknown1651: this.Symbol = value as CT_MarkerStyle; break;
				case ElementPropertyIds.Unknown1508: this.Size = value as CT_MarkerSize; break;
				case ElementPropertyIds.Unknown1570: this.SpPr = value as CT_ShapeProperties_DML; break;
				case ElementPropertyIds.Unknown601: this.ExtLst = (List<CT_Extension>)(value as CT_ExtensionList); break;
			}
        }
		#endregion //SetProperty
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

		#region CT_Boolean

		/// <summary>
		/// (Data Point Marker)
		/// </summary>
		public bool? Val { get; set; }

		internal static bool ReadBoolean(XmlPartManagerBase partManager, out bool val)
		{
			// Null means no val attribute was read, or its text failed to parse.
			bool? NO_VALUE = null;
			bool? localVal = NO_VALUE;
			// The out value is false whenever the method returns false, so callers should test the
			// return value.
			val = false;

			foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedNameInfo = attribute.AttributeName;
				string elementName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

				switch (elementName)
				{
					// <marker>
					case "val":
						// Parse errors are swallowed, and bad text is treated like a missing
						// attribute. A later valid val attribute still overrides the earlier one.
						try
						{
							localVal = ST_OnOff.ParseBool(attribute.Value);
						}
						catch { }
						break;
					// </marker>
				}
			}

			// The method returns true only when a val attribute parsed successfully.
			if (localVal.HasValue)
			{
				val = localVal.Value;
				return true;
			}

			return false;
		}

		internal static void WriteBoolean(XmlPartManagerBase partManager, string elementName, bool value)
		{
			// <marker>
			partManager.XmlWriteManager.WriteStartElement(elementName, NamespaceDefinitions.DmlChartSpaceNamespace.Prefix);

			// <val>
			string attributeValue = null;
			string attributeName = null;
			attributeName = "val";
			// The boolean is written in its ST_OnOff string form.
			attributeValue = ST_OnOff.ToString(value);
			partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
			// </marker>
		}
		#endregion //CT_Boolean
	}
}
