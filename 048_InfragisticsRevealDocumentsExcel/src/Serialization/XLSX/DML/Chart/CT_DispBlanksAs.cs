using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Serialization.DrawingML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	/// <summary>
	/// Represents the CT_DispBlanksAs complex type
	/// </summary>
	internal class CT_DispBlanksAs
	{
		#region Member Variables

		private ST_DispBlanksAs valField;

		#endregion Member Variables

		#region Base Implementation


		#region DefaultVal
		/// <summary>
		/// Default value of the val attribute
		/// </summary>
		internal const ST_DispBlanksAs DefaultVal = ST_DispBlanksAs.zero;
		#endregion // DefaultVal

        #region Constructor
        public CT_DispBlanksAs()
        {
        }
        #endregion Constructor

		#region Val

		public ST_DispBlanksAs Val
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
		/// Gives the val attribute of the current element as an enum. If the attribute is missing,
		/// the result is span.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out ST_DispBlanksAs val)
		{
			val = ST_DispBlanksAs.span;

			foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedName = attr.AttributeName;

				switch (qualifiedName.GetStrictQualifiedName(partManager.DocumentManager))
				{
						// Attributes
					case @"val":
						// Text that does not parse as an ST_DispBlanksAs name falls back to span,
						// the same value used when the attribute is absent.
						val = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_DispBlanksAs>(attr.Value, ST_DispBlanksAs.span);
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
		internal static void Write(XmlPartManagerBase partManager, string elementName, ST_DispBlanksAs val)
		{
			// Opens the element under the "c" prefix and writes the attribute. The caller must
			// close the element.
			partManager.XmlWriteManager.WriteStartElement(elementName, @"c");

			// Write the attributes
			string attrValue = null;
			string qualifiedName = null;
			qualifiedName = @"val";
			// The val attribute is always written, even when it equals a default, so the output
			// never relies on a reader's default.
			attrValue = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_DispBlanksAs>( val );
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
