using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Serialization.DrawingML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	/// <summary>
	/// Represents the CT_LegendPos complex type
	/// </summary>
	internal class CT_LegendPos
	{
		#region Member Variables

		private ST_LegendPos valField;

		#endregion Member Variables

		#region Base Implementation


		#region DefaultVal
		/// <summary>
		/// Default value of the val attribute
		/// </summary>
		internal const ST_LegendPos DefaultVal = ST_LegendPos.r;
		#endregion // DefaultVal

        #region Constructor
        public CT_LegendPos()
        {
        }
        #endregion Constructor

		#region Val

		public ST_LegendPos Val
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

		#endregion //Val	
    
		#region Read

		/// <summary>
		/// Gives the val attribute of the current element as a legend position enum. A missing
		/// attribute yields r.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out ST_LegendPos val)
		{
			val = DefaultVal;

			foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedName = attr.AttributeName;

				switch (qualifiedName.GetStrictQualifiedName(partManager.DocumentManager))
				{
						// Attributes
					case @"val":
						// An unrecognised position string falls back to r, the same as an absent
						// attribute.
						val = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_LegendPos>(attr.Value, DefaultVal);
						break;
				}
			}	// foreach ()
		}

		#endregion //Read	
    
		#region Write

		/// <summary>
		/// Serializes an instance of this type
		/// </summary>
		/// <param name="partManager">The <see cref="XmlPartManagerBase"/> instance to use with serialization</param>
		/// <param name="elementName">The name of the element to write</param>
		/// <param name="val">The val attribute value</param>
		internal static void Write(XmlPartManagerBase partManager, string elementName, ST_LegendPos val)
		{
			// Opens the element under the "c" prefix. The caller must close it.
			partManager.XmlWriteManager.WriteStartElement(elementName, @"c");

			// Write the attributes
			string attrValue = null;
			string qualifiedName = null;
			qualifiedName = @"val";
			// The position is always written as its enum name, even when it matches a default.
			attrValue = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_LegendPos>( val );
			partManager.XmlWriteManager.WriteAttribute(qualifiedName, attrValue);
		}

		#endregion //Write	
#endregion Base Implementation

        #region Overrides

        /// <summary>
        /// Returns the Type name
        /// </summary>
        public override string ToString()
        {
            Type type = this.GetType();
            if (type == null)
                return base.ToString();

            return type.Name;
        }

        #endregion
    }
}
