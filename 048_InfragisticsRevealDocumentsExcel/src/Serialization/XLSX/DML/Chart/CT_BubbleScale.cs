using System;
using System.Globalization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	/// <summary>
	/// (Bubble Size Scaling).
	/// </summary>
	/// <remarks>
	/// <para class="body">This element specifies the scaling of the bubble size values of a given bubble chart, so that 
	/// the physical bubble sizes are scaled by the percentage’s given in the attribute.</para>
	/// <para class="body">[Example: Consider the following example where a user creates a bubble chart, then increases
	/// all the original bubble sizes to 50%. The chart then specifies: 
	/// <pre>
	/// &lt;bubbleScale val="50"/&gt;
	/// </pre>
	/// This example specifies that the current bubble sizes should be scaled to an amount equal to 50% of their
	/// original size.
	/// </para>
	/// </remarks>
	internal class CT_BubbleScale
	{
		#region Constants
		/// <summary>
		/// A scale of 100 means the bubble sizes are unchanged. For example, 50 halves each bubble.
		/// </summary>
		internal const uint DefaultVal = 100;
		#endregion Constants

		#region Member Variables

		private uint valField;
		#endregion Member Variables

		#region Contructor
		/// <summary>
		/// 
		/// </summary>
		public CT_BubbleScale()
		{
		}
		#endregion Contructor

		#region Properties
		/// <summary>
		/// Gets or sets the val.
		/// </summary>
		public uint Val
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
		internal static void Read(XmlPartManagerBase partManager, out uint val)
		{
			// The attribute is required, so a missing val yields 0 here rather than DefaultVal.
			val = 0;	// Required attribute

			foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedNameInfo = attribute.AttributeName;
				string elementName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

				switch (elementName)
				{
					// <bubbleScale>
					// custom
					case "val":
						// The value is parsed with the invariant culture. Text that is negative,
						// non-numeric or larger than uint.MaxValue throws here, and the exception
						// is not caught in this method.
						val = uint.Parse(attribute.Value, CultureInfo.InvariantCulture);
						break;

					// </bubbleScale>
				}
			}
		}

		internal static void Write(XmlPartManagerBase partManager, string elementName, uint val)
		{
			// <bubbleScale>
			partManager.XmlWriteManager.WriteStartElement(elementName, NamespaceDefinitions.DmlChartSpaceNamespace.Prefix);

			// <custom>
			string attributeValue = null;
			string attributeName = null;
			attributeName = "val";
			// The value is written with the invariant culture so it reads back the same on any
			// locale. For example, 150 becomes "150".
			attributeValue = val.ToString(CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
			// </bubbleScale>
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
