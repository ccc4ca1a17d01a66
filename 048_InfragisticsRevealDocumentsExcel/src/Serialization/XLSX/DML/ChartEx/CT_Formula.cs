using System;
using System.Linq;

using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
	#region CT_Formula Class
	/// <summary>
	/// Class to handle reading and writing the 'ChartEx' schema element.
	/// </summary>
	internal class CT_Formula
	{
		#region Constructor

		/// <summary>
		/// Constructor
		/// </summary>
		public CT_Formula()
		{
			// Dir starts as col, the same value Read uses when the dir attribute is absent, so a
			// new instance and one read without the attribute agree.
			this.Dir = ST_FormulaDirection.col;
		}
		#endregion //Constructor

		#region Public Properties

		/// <summary>
		/// Gets/sets the 'dir' attribute.
		/// </summary>
		public ST_FormulaDirection Dir
		{
			get;
			set;
		}

		/// <summary>
		/// Gets/sets the value.
		/// </summary>
		public String Value
		{
			get;
			set;
		}
		#endregion //Public Properties

		#region Base Overrides
		/// <summary>
		/// Returns a string representation of this instance.
		/// </summary>
		public override string ToString()
		{
			String dirText = null;
			if (this.Dir == ST_FormulaDirection.row)
			{
				dirText = "; (row)";
			}
			// Example output: "Value='Sheet1!$A$1'; (row)" for row direction, and no suffix for
			// col.
			return String.Format("Value='{0}'{1}", this.Value, dirText);
		}
		#endregion //Base Overrides	
		#region Methods

		#region Read
		/// <summary>
		/// Reads an element from the 'http://schemas.microsoft.com/office/drawing/2014/chartex' schema namespace.
		/// </summary>
		internal static CT_Formula Read(XmlPartManagerBase partManager)
		{
			ST_FormulaDirection dir;
			Read(partManager, out dir);
			// The element text is read only after the attributes have been parsed.
			string value = partManager.XmlReadManager.CurrentElementValue;
			return new CT_Formula()
			{
				Dir= dir,
				Value= value
			};
		}

		/// <summary>
		/// Reads an element from the 'http://schemas.microsoft.com/office/drawing/2014/chartex' schema namespace.
		/// </summary>
		/// <param name="partManager"></param>
		/// <param name="dir">Out.The resulting 'dir'.</param>
		internal static void Read(XmlPartManagerBase partManager, out ST_FormulaDirection dir)
		{
			dir = ST_FormulaDirection.col;
			foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
			{
				String localName = attr.AttributeName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (localName)
				{
					case "dir":  // dir = ST_FormulaDirection
					{
						// A dir value that cannot be parsed also falls back to col.
						dir = (ST_FormulaDirection)XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_FormulaDirection>(attr.Value, ST_FormulaDirection.col);
						break;
					}					
				}
			}
		}
		#endregion Read

		#region Write
		/// <summary>
		/// Writes an element for the 'http://schemas.microsoft.com/office/drawing/2014/chartex' schema namespace.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, ST_FormulaDirection dir, String elementName)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "cx");
			String strValue = null;
			String attrName = null;
			// Only row is written; col is left out because Read restores it when the attribute is
			// absent.
			if ((dir == ST_FormulaDirection.row))
			{
				attrName = "dir";
				// This relies on the enum member name "row" being the same text as the XML value.
				strValue = dir.ToString();
				partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
			}
		}
		#endregion Write
		#endregion //Methods
	}

	#endregion //CT_Formula Class
}
