/*
 * Holds the optional attributes of a DrawingML reflection effect and converts them to and from an
 * element with the "a" prefix. The parameterless static Read builds an instance by passing its
 * private fields as out arguments to the detailed Read, which scans the current element's
 * attributes. Every value stays null unless its attribute is present. Write takes the same values
 * as optional parameters in a different order, emits only those that are set, and leaves the
 * element open. The Default constants are declared alongside, but Read and Write in this class do
 * not apply them.
 */
using System;
using System.Diagnostics.CodeAnalysis;
using System.Globalization;
using System.Windows.Forms;
using System.Xml.XPath;
using System.Windows;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

using Rectangle = System.Drawing.Rectangle;
using Point = System.Drawing.Point;
using Size = System.Drawing.Size;
using Color = System.Drawing.Color;
using Matrix = System.Drawing.Drawing2D.Matrix;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class CT_ReflectionEffect
    {
        /// <summary>
        /// Declared defaults for each attribute. Read leaves absent attributes null and does not
        /// replace them with these values, so callers that need an effective value must apply these
        /// constants themselves.
        /// </summary>
        internal const bool DefaultRotWithShape =  true;
		internal const int DefaultKy =  0;
		internal const int DefaultKx =  0;
		internal const int DefaultSy =  100000;
		internal const int DefaultSx =  100000;
		internal const int DefaultFadeDir =  5400000;
		internal const int DefaultDir =  0;
		internal const long DefaultDist =  0L;
		internal const int DefaultEndPos =  100000;
		internal const int DefaultEndA =  0;
		internal const int DefaultStPos =  0;
		internal const int DefaultStA =  100000;
		internal const long DefaultBlurRad =  0L;	 
		
		#region Member Variables

		/// <summary>
		/// Every field is nullable so that absence can be told apart from an explicit value.
		/// blurRad and dist are long, while the other numeric attributes are int.
		/// </summary>
		private long? blurRadField;
		private int? stAField;
		private int? stPosField;
		private int? endAField;
		private int? endPosField;
		private long? distField;
		private int? dirField;
		private int? fadeDirField;
		private int? sxField;
		private int? syField;
		private int? kxField;
		private int? kyField;
		/// <summary>
		/// Parsed from text through ParseAttributeEnumValue, with ST_RectAlignment.b passed as the
		/// fallback.
		/// </summary>
		private ST_RectAlignment? algnField;
		private bool? rotWithShapeField;

		#endregion // Member Variables

		#region Constructor

		public CT_ReflectionEffect()
		{
		}

		#endregion // Constructor

		#region Public Properties

		/// <summary>
		/// These properties only store and return values; they do no range checks, so any int or
		/// long is kept as given.
		/// </summary>
		public long? BlurRad { get { return this.blurRadField; } set { this.blurRadField = value; } }
		
		public int? StA { get { return this.stAField; } set { this.stAField = value; } }
		
		public int? StPos { get { return this.stPosField; } set { this.stPosField = value; } }
		
		public int? EndA { get { return this.endAField; } set { this.endAField = value; } }
		
		public int? EndPos { get { return this.endPosField; } set { this.endPosField = value; } }
		
		public long? Dist { get { return this.distField; } set { this.distField = value; } }
		
		public int? Dir { get { return this.dirField; } set { this.dirField = value; } }
		
		public int? FadeDir { get { return this.fadeDirField; } set { this.fadeDirField = value; } }
		
		public int? Sx { get { return this.sxField; } set { this.sxField = value; } }
		
		public int? Sy { get { return this.syField; } set { this.syField = value; } }
		
		public int? Kx { get { return this.kxField; } set { this.kxField = value; } }
		
		public int? Ky { get { return this.kyField; } set { this.kyField = value; } }
		
		public ST_RectAlignment? Algn { get { return this.algnField; } set { this.algnField = value; } }
		
		public bool? RotWithShape { get { return this.rotWithShapeField; } set { this.rotWithShapeField = value; } }
		#endregion // Public Properties
		#region XLSX Serialization Support

			/// <summary>
			/// Returns a new instance even when the element has no recognized attributes; in that
			/// case every property is null.
			/// </summary>
			internal static CT_ReflectionEffect Read( XmlPartManagerBase partManager )
			{
				CT_ReflectionEffect  ret = new CT_ReflectionEffect();
				
				
				// Fields are passed instead of properties because C# does not allow properties as
				// out arguments. This works here because the method is inside the class that owns
				// the private fields.
				Read(partManager, out ret.blurRadField, out ret.stAField, out ret.stPosField, out ret.endAField, out ret.endPosField, out ret.distField, out ret.dirField, out ret.fadeDirField, out ret.sxField, out ret.syField, out ret.kxField, out ret.kyField, out ret.algnField, out ret.rotWithShapeField);
				return ret;

			}
			
			/// <summary>
			/// Every output is reset to null first, so a value is non-null only when its attribute
			/// was found on the current element.
			/// </summary>
			internal static void Read(XmlPartManagerBase partManager, out long? blurRad, out int? stA, out int? stPos, out int? endA, out int? endPos, out long? dist, out int? dir, out int? fadeDir, out int? sx, out int? sy, out int? kx, out int? ky, out ST_RectAlignment? algn, out bool? rotWithShape)
			{
				blurRad = null;
				stA = null;
				stPos = null;
				endA = null;
				endPos = null;
				dist = null;
				dir = null;
				fadeDir = null;
				sx = null;
				sy = null;
				kx = null;
				ky = null;
				algn = null;
				rotWithShape = null;
				foreach( AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes )
				{
					QualifiedNameInfo qualifiedNameInfo = attrVal.AttributeName;

					// Names are compared after they are resolved to their strict qualified form
					// through the document manager.
					switch ( qualifiedNameInfo.GetStrictQualifiedName( partManager.DocumentManager ) )
					{
						
						case "blurRad":
							// blurRad and dist use long.Parse, so "3000000000" is accepted. The
							// same text would throw an OverflowException for any of the int
							// attributes below.
							blurRad = long.Parse( attrVal.Value, CultureInfo.InvariantCulture );
							break;

						case "stA":
							// int.Parse with the invariant culture; text that is not an integer
							// throws a FormatException and ends the read.
							stA = int.Parse( attrVal.Value, CultureInfo.InvariantCulture );
							break;

						case "stPos":
							stPos = int.Parse( attrVal.Value, CultureInfo.InvariantCulture );
							break;

						case "endA":
							endA = int.Parse( attrVal.Value, CultureInfo.InvariantCulture );
							break;

						case "endPos":
							endPos = int.Parse( attrVal.Value, CultureInfo.InvariantCulture );
							break;

						case "dist":
							dist = long.Parse( attrVal.Value, CultureInfo.InvariantCulture );
							break;

						case "dir":
							dir = int.Parse( attrVal.Value, CultureInfo.InvariantCulture );
							break;

						case "fadeDir":
							fadeDir = int.Parse( attrVal.Value, CultureInfo.InvariantCulture );
							break;

						case "sx":
							sx = int.Parse( attrVal.Value, CultureInfo.InvariantCulture );
							break;

						case "sy":
							sy = int.Parse( attrVal.Value, CultureInfo.InvariantCulture );
							break;

						case "kx":
							kx = int.Parse( attrVal.Value, CultureInfo.InvariantCulture );
							break;

						case "ky":
							ky = int.Parse( attrVal.Value, CultureInfo.InvariantCulture );
							break;

						case "algn":
							// Text that ParseAttributeEnumValue cannot match yields the
							// ST_RectAlignment.b fallback instead of null.
							algn = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_RectAlignment>(attrVal.Value, ST_RectAlignment.b);
							break;

						case "rotWithShape":
							// Turns the attribute text into a bool through ST_OnOff.ParseBool
							// rather than bool.Parse.
							rotWithShape = ST_OnOff.ParseBool( attrVal.Value );
							break;

	

						// Unrecognized attributes fall through without effect.
						default:
							// shouldn't throw an exception here on unexpected values
							break;
					}		
				}
			}
			
			/// <summary>
			/// The parameters are in alphabetical order, not Read's order, and all default to null,
			/// so named arguments are the practical way to call this. For example, Write(pm, name,
			/// dir: 5400000, sx: 100000) writes dir="5400000" and then sx="100000", and no other
			/// attributes.
			/// </summary>
			internal static void Write(XmlPartManagerBase partManager, string elementName, 
				ST_RectAlignment? algn = null, long? blurRad = null, int? dir = null, long? dist = null, int? endA = null, int? endPos = null, int? fadeDir = null, int? kx = null, int? ky = null, bool? rotWithShape = null, int? stA = null, int? stPos = null, int? sx = null, int? sy = null)
			{
				// Opens the element only; the caller writes the matching end element.
				partManager.XmlWriteManager.WriteStartElement(elementName, "a");

				string strValue = null;
				string attrName = null;

				// Attributes are emitted in the same alphabetical order as the parameters, each
				// only when its value is non-null.
				if (algn.HasValue == true)
				{
					attrName = "algn";
					// The enum is converted through GetEnumAttributeString, the counterpart of the
					// parser used in Read.
					strValue = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_RectAlignment>(algn.Value);
					partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
				}
				
				if (blurRad.HasValue == true)
				{
					attrName = "blurRad";
					strValue = blurRad.Value.ToString(CultureInfo.InvariantCulture);
					partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
				}
				
				if (dir.HasValue == true)
				{
					attrName = "dir";
					strValue = dir.Value.ToString(CultureInfo.InvariantCulture);
					partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
				}
				
				if (dist.HasValue == true)
				{
					attrName = "dist";
					strValue = dist.Value.ToString(CultureInfo.InvariantCulture);
					partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
				}
				
				if (endA.HasValue == true)
				{
					attrName = "endA";
					strValue = endA.Value.ToString(CultureInfo.InvariantCulture);
					partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
				}
				
				if (endPos.HasValue == true)
				{
					attrName = "endPos";
					strValue = endPos.Value.ToString(CultureInfo.InvariantCulture);
					partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
				}
				
				if (fadeDir.HasValue == true)
				{
					attrName = "fadeDir";
					strValue = fadeDir.Value.ToString(CultureInfo.InvariantCulture);
					partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
				}
				
				if (kx.HasValue == true)
				{
					attrName = "kx";
					strValue = kx.Value.ToString(CultureInfo.InvariantCulture);
					partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
				}
				
				if (ky.HasValue == true)
				{
					attrName = "ky";
					strValue = ky.Value.ToString(CultureInfo.InvariantCulture);
					partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
				}
				
				if (rotWithShape.HasValue == true)
				{
					attrName = "rotWithShape";
					// Formatted through ST_OnOff.ToString, the counterpart of ST_OnOff.ParseBool
					// in Read.
					strValue = ST_OnOff.ToString(rotWithShape.Value);
					partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
				}
				
				if (stA.HasValue == true)
				{
					attrName = "stA";
					strValue = stA.Value.ToString(CultureInfo.InvariantCulture);
					partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
				}
				
				if (stPos.HasValue == true)
				{
					attrName = "stPos";
					strValue = stPos.Value.ToString(CultureInfo.InvariantCulture);
					partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
				}
				
				if (sx.HasValue == true)
				{
					attrName = "sx";
					strValue = sx.Value.ToString(CultureInfo.InvariantCulture);
					partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
				}
				
				if (sy.HasValue == true)
				{
					attrName = "sy";
					strValue = sy.Value.ToString(CultureInfo.InvariantCulture);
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
			// Returns the simple runtime type name, for example CT_ReflectionEffect.
			Type type = this.GetType();
			return type != null ? type.Name : base.ToString();
		}

		#endregion  // ToString
        
	}
}
