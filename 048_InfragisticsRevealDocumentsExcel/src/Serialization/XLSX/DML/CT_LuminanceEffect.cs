/*
 * Holds optional brightness and contrast integers and converts them to and from attributes of an
 * element with the "a" prefix. The static Read returns both values through out parameters, each
 * null unless its attribute is present. The static Write emits only the values that are set and
 * leaves the element open for the caller to close. The properties are plain storage that callers
 * fill from Read or pass to Write.
 */
using System;
using System.Diagnostics.CodeAnalysis;
using System.Globalization;
using System.Windows.Forms;
using System.Xml.XPath;
using System.Windows;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

using Rectangle = System.Drawing.Rectangle;
using Point = System.Drawing.Point;
using Size = System.Drawing.Size;
using Color = System.Drawing.Color;
using Matrix = System.Drawing.Drawing2D.Matrix;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class CT_LuminanceEffect
    {
        /// <summary>
        /// Both constants are 0. Read does not substitute them for absent attributes.
        /// </summary>
        internal const int DefaultContrast =  0;
		internal const int DefaultBright =  0;	 
		
		#region Member Variables

		/// <summary>
		/// Null means the attribute was absent or never set.
		/// </summary>
		private int? brightField;
		private int? contrastField;

		#endregion // Member Variables

		#region Constructor

		public CT_LuminanceEffect()
		{
		}

		#endregion // Constructor

		#region Public Properties

		public int? Bright { get { return this.brightField; } set { this.brightField = value; } }
		
		public int? Contrast { get { return this.contrastField; } set { this.contrastField = value; } }
		#endregion // Public Properties
		#region XLSX Serialization Support

			/// <summary>
			/// Both outputs start as null and change only when their attribute appears. Non-integer
			/// text throws from int.Parse instead of being skipped.
			/// </summary>
			internal static void Read(XmlPartManagerBase partManager, out int? bright, out int? contrast)
			{
				bright = null;
				contrast = null;
				foreach( AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes )
				{
					QualifiedNameInfo qualifiedNameInfo = attrVal.AttributeName;

					switch ( qualifiedNameInfo.GetStrictQualifiedName( partManager.DocumentManager ) )
					{
						
						case "bright":
							// Parsed with the invariant culture, so "-20000" reads as -20000 on
							// any thread culture.
							bright = int.Parse( attrVal.Value, CultureInfo.InvariantCulture );
							break;

						case "contrast":
							contrast = int.Parse( attrVal.Value, CultureInfo.InvariantCulture );
							break;

	

						// Unknown attribute names are ignored.
						default:
							// shouldn't throw an exception here on unexpected values
							break;
					}		
				}
			}
			
			/// <summary>
			/// Writes the start element with bright first and contrast second. Null arguments
			/// produce no attribute; for example, contrast: 0 alone writes contrast="0". The caller
			/// must end the element.
			/// </summary>
			internal static void Write(XmlPartManagerBase partManager, string elementName, 
				int? bright = null, int? contrast = null)
			{
				partManager.XmlWriteManager.WriteStartElement(elementName, "a");

				string strValue = null;
				string attrName = null;

				// The check is on HasValue, not on the value, so an explicit 0 is still written.
				if (bright.HasValue == true)
				{
					attrName = "bright";
					strValue = bright.Value.ToString(CultureInfo.InvariantCulture);
					partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
				}
				
				if (contrast.HasValue == true)
				{
					attrName = "contrast";
					strValue = contrast.Value.ToString(CultureInfo.InvariantCulture);
					partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
				}
				

			}
				
		#endregion // XLSX Serialization Support

		#region ToString

		/// <summary>
		/// Returns the type name of this object.
		/// </summary>
		/// <returns>A string.</returns>
		public override string ToString()
		{
			// Returns the simple runtime type name, for example CT_LuminanceEffect.
			Type type = this.GetType();
			return type != null ? type.Name : base.ToString();
		}

		#endregion  // ToString
        
	}
}
