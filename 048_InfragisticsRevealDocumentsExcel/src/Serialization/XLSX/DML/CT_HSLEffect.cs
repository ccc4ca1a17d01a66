/*
 * Holds optional hue, saturation and luminance integers and converts them to and from attributes
 * of an element with the "a" prefix. The static Read and Write work through parameters rather than
 * an instance, so callers move values between them and the properties. Read leaves an absent
 * attribute as null rather than substituting a default constant. Write emits only the values that
 * are set and leaves the element open for the caller to close.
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
    internal class CT_HSLEffect
    {
        /// <summary>
        /// These constants are 0. Read does not fill them in for absent attributes; it leaves the
        /// values null.
        /// </summary>
        internal const int DefaultLum =  0;
		internal const int DefaultSat =  0;
		internal const int DefaultHue =  0;	 
		
		#region Member Variables

		/// <summary>
		/// Null means the attribute was absent or never set, and Write skips it.
		/// </summary>
		private int? hueField;
		private int? satField;
		private int? lumField;

		#endregion // Member Variables

		#region Constructor

		public CT_HSLEffect()
		{
		}

		#endregion // Constructor

		#region Public Properties

		public int? Hue { get { return this.hueField; } set { this.hueField = value; } }
		
		public int? Sat { get { return this.satField; } set { this.satField = value; } }
		
		public int? Lum { get { return this.lumField; } set { this.lumField = value; } }
		#endregion // Public Properties
		#region XLSX Serialization Support

			/// <summary>
			/// Each value starts as null and is set only when its attribute appears. Text that is
			/// not an integer makes int.Parse throw a FormatException, and a value outside the int
			/// range throws an OverflowException.
			/// </summary>
			internal static void Read(XmlPartManagerBase partManager, out int? hue, out int? sat, out int? lum)
			{
				hue = null;
				sat = null;
				lum = null;
				foreach( AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes )
				{
					QualifiedNameInfo qualifiedNameInfo = attrVal.AttributeName;

					switch ( qualifiedNameInfo.GetStrictQualifiedName( partManager.DocumentManager ) )
					{
						
						case "hue":
							hue = int.Parse( attrVal.Value, CultureInfo.InvariantCulture );
							break;

						case "sat":
							sat = int.Parse( attrVal.Value, CultureInfo.InvariantCulture );
							break;

						case "lum":
							lum = int.Parse( attrVal.Value, CultureInfo.InvariantCulture );
							break;

	

						// Unrecognized attribute names are skipped, so the scan never fails on
						// them.
						default:
							// shouldn't throw an exception here on unexpected values
							break;
					}		
				}
			}
			
			/// <summary>
			/// The parameter order here is hue, lum, sat, but Read's is hue, sat, lum. Positional
			/// arguments copied from one method to the other would swap saturation and luminance;
			/// named arguments avoid this.
			/// </summary>
			internal static void Write(XmlPartManagerBase partManager, string elementName, 
				int? hue = null, int? lum = null, int? sat = null)
			{
				// Only the start element and its attributes are written; the caller writes the end
				// element.
				partManager.XmlWriteManager.WriteStartElement(elementName, "a");

				string strValue = null;
				string attrName = null;

				// Attributes are written only for non-null values. For example, Write(pm, name,
				// hue: 5) writes hue="5" and nothing else.
				if (hue.HasValue == true)
				{
					attrName = "hue";
					// The invariant culture keeps the output a plain digit string with a "-" sign,
					// whatever the thread culture.
					strValue = hue.Value.ToString(CultureInfo.InvariantCulture);
					partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
				}
				
				if (lum.HasValue == true)
				{
					attrName = "lum";
					strValue = lum.Value.ToString(CultureInfo.InvariantCulture);
					partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
				}
				
				if (sat.HasValue == true)
				{
					attrName = "sat";
					strValue = sat.Value.ToString(CultureInfo.InvariantCulture);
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
			Type type = this.GetType();
			return type != null ? type.Name : base.ToString();
		}

		#endregion  // ToString
        
	}
}
