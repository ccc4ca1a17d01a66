/*
 * Holds an optional pair of integer offsets, tx and ty, and converts them to and from attributes
 * of an element with the "a" prefix. The static Read returns both through out parameters, each
 * null unless its attribute is present. The static Write emits only the values that are set and
 * leaves the element open for the caller to close. The properties are plain storage that callers
 * move values into from Read or out of for Write.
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
    internal class CT_RelativeOffsetEffect
    {
        /// <summary>
        /// Both constants are 0. Read does not substitute them for absent attributes.
        /// </summary>
        internal const int DefaultTy =  0;
		internal const int DefaultTx =  0;	 
		
		#region Member Variables

		/// <summary>
		/// Null means the attribute was absent or never set, and Write then skips it.
		/// </summary>
		private int? txField;
		private int? tyField;

		#endregion // Member Variables

		#region Constructor

		public CT_RelativeOffsetEffect()
		{
		}

		#endregion // Constructor

		#region Public Properties

		public int? Tx { get { return this.txField; } set { this.txField = value; } }
		
		public int? Ty { get { return this.tyField; } set { this.tyField = value; } }
		#endregion // Public Properties
		#region XLSX Serialization Support

			/// <summary>
			/// Both outputs start as null; only attributes present on the current element set them.
			/// </summary>
			internal static void Read(XmlPartManagerBase partManager, out int? tx, out int? ty)
			{
				tx = null;
				ty = null;
				foreach( AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes )
				{
					QualifiedNameInfo qualifiedNameInfo = attrVal.AttributeName;

					switch ( qualifiedNameInfo.GetStrictQualifiedName( partManager.DocumentManager ) )
					{
						
						case "tx":
							// Non-integer text throws from int.Parse; values such as "-50000"
							// parse to negative offsets.
							tx = int.Parse( attrVal.Value, CultureInfo.InvariantCulture );
							break;

						case "ty":
							ty = int.Parse( attrVal.Value, CultureInfo.InvariantCulture );
							break;

	

						// Unknown attribute names are skipped.
						default:
							// shouldn't throw an exception here on unexpected values
							break;
					}		
				}
			}
			
			/// <summary>
			/// Writes tx before ty, and only the non-null ones. For example, ty: 0 alone produces
			/// ty="0".
			/// </summary>
			internal static void Write(XmlPartManagerBase partManager, string elementName, 
				int? tx = null, int? ty = null)
			{
				// The element is opened here but not closed; the caller must end it.
				partManager.XmlWriteManager.WriteStartElement(elementName, "a");

				string strValue = null;
				string attrName = null;

				if (tx.HasValue == true)
				{
					attrName = "tx";
					strValue = tx.Value.ToString(CultureInfo.InvariantCulture);
					partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
				}
				
				if (ty.HasValue == true)
				{
					attrName = "ty";
					strValue = ty.Value.ToString(CultureInfo.InvariantCulture);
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
			// Returns the simple runtime type name, for example CT_RelativeOffsetEffect.
			Type type = this.GetType();
			return type != null ? type.Name : base.ToString();
		}

		#endregion  // ToString
        
	}
}
