/*
 * Holds a three-dimensional vector as 64-bit dx, dy and dz values, with conversion to and from XML
 * attributes. One Read overload returns the values through out parameters; the other wraps it and
 * builds a new CT_Vector3D from them. Write opens an element, always writes all three attributes
 * and leaves the element open for the caller to close.
 */
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML {
    
    
    /// <summary>
    /// Three-dimensional vector
    /// </summary>
    internal class CT_Vector3D {
        
        private long dxField;
        
        private long dyField;
        
        private long dzField;
        
		#region Member Properties

		/// <remarks/>
		public long Dx {
            get {
                return this.dxField;
            }
            set {
                this.dxField = value;
            }
        }
        
        /// <remarks/>
        public long Dy {
            get {
                return this.dyField;
            }
            set {
                this.dyField = value;
            }
        }
        
        /// <remarks/>
        public long Dz {
            get {
                return this.dzField;
            }
            set {
                this.dzField = value;
            }
        }

		#endregion // Member Properties

		#region Serialization

		/// <summary>
		/// Builds a fresh instance on each call. Absent attributes give 0 in the result, so Dx, Dy
		/// and Dz are always set.
		/// </summary>
		internal static CT_Vector3D Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			long dx, dy, dz;
			Read(partManager, out dx, out dy, out dz);
			return new CT_Vector3D() { Dx = dx, Dy = dy, Dz = dz };
		}


		internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out long dx, out long dy, out long dz)
		{
			// Each component starts at 0 and is overwritten only by a matching attribute.
			dx = default(long);
			dy = default(long);
			dz = default(long);
			foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
			{
				Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo qNameInfo = av.AttributeName;
				string strictName = qNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
				switch (strictName)
				{
					// The invariant culture keeps parsing independent of locale. "-5" parses to
					// -5, while text with a thousands separator such as "1,000" throws
					// FormatException.
					case "dx": dx = long.Parse(av.Value, System.Globalization.CultureInfo.InvariantCulture); break;
					case "dy": dy = long.Parse(av.Value, System.Globalization.CultureInfo.InvariantCulture); break;
					case "dz": dz = long.Parse(av.Value, System.Globalization.CultureInfo.InvariantCulture); break;
				}
			}
		}

		internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, long dx, long dy, long dz)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "a"); //ns prefix is not important - won't be written anyway
			string attrValue = null;
			string attrName = null;
			// Attributes are emitted in the order dx, dy, dz, matching the parameter order.
			attrName = "dx"; attrValue = dx.ToString(System.Globalization.CultureInfo.InvariantCulture); partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
			attrName = "dy"; attrValue = dy.ToString(System.Globalization.CultureInfo.InvariantCulture); partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
			attrName = "dz"; attrValue = dz.ToString(System.Globalization.CultureInfo.InvariantCulture); partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
		}

		/// <summary>
		/// Returns the name of the object's type
		/// </summary>
		public override string ToString()
		{
			Type type = this.GetType();
			if (type == null)
			{
				return base.ToString();
			}
			return type.Name;
		}

        #endregion // Serialization
    }
}
