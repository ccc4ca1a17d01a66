/*
 * Models the 2009 extension wrapper that holds a list of conditional formats plus a count
 * attribute. Its static helpers read and write only that count. Read scans the current element's
 * attributes for count. Write opens the named element and adds count when a value is given. The
 * ConditionalFormat list is storage only and is neither read nor written by these methods.
 */
using System;
using System.Globalization;
using System.Collections.Generic;

using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    #region CT_ConditionalFormats_SML2009 Class

	/// <summary>
	/// Represents CT_ConditionalFormats
	/// </summary>	
	internal class CT_ConditionalFormats_SML2009
	{
		#region Member Variables
		
		private List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.CT_ConditionalFormat> conditionalFormatField;
		
		private uint? countField;
		
		#endregion // Member Variables

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="CT_ConditionalFormats_SML2009"/> class.
		/// </summary>
		public CT_ConditionalFormats_SML2009()
		{
		}

		#endregion // Constructor

		#region Properties

		/// <summary>
		/// Gets/Sets the value of the <see cref="List&lt;CT_ConditionalFormat&gt;"/>
		/// </summary>
		public List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.CT_ConditionalFormat> ConditionalFormat
		{
			get { return this.conditionalFormatField; }
			set { this.conditionalFormatField = value; }
		}
	
		/// <summary>
		/// Gets/Sets the value of the count attribute
		/// </summary>
		public uint? Count
		{
			get { return this.countField; }
			set { this.countField = value; }
		}
	
		#endregion // Properties

		#region AttributeMethods

		#region Read

		internal static void Read(XmlPartManagerBase partManager, out uint? count)
		{
			// Stays null when the element has no count attribute. If count appears more than once,
			// the last value wins.
			count = default(uint?);

			foreach(AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedName = attributeValue.AttributeName;
				string name_local = qualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
				
				switch(name_local)
				{
                    case "count":
						{
							// Invariant-culture parse. A negative, oversized or non-numeric value
							// throws instead of giving null.
							count = UInt32.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
						}
						break;
				}
			}
		}

		#endregion Read

		#region Write

		/// <summary>
		/// count defaults to null, so Write(partManager, name) opens a bare element with no
		/// attributes. The element is not closed here.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, uint? count = default(uint?))
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, null);
			string value = default(string);

			string name_local = null;

			// Zero is non-null and is still written, as count="0".
			if (count != null)
			{
				name_local = "count";
				value = count.Value.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(name_local, value);
			}

		}

		#endregion Write
	
		#endregion AttributeMethods
    }
    #endregion CT_ConditionalFormats_SML2009 Class
}
