/*
 * Holds a three-dimensional point as three 64-bit integers and converts it to and from x, y and z
 * attributes. Read parses the attributes of the reader's current element with the invariant
 * culture and returns them through out parameters. Write opens an element, always writes all three
 * attributes and leaves the element open for the caller to close.
 */
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML {
    
    
    /// <summary>
    /// Three-dimensional Point
    /// </summary>
    internal class CT_Point3D {
        
        private long xField;
        
        private long yField;
        
        private long zField;
        
		#region Member Properties

		/// <remarks/>
		public long X {
            get {
                return this.xField;
            }
            set {
                this.xField = value;
            }
        }
        
        /// <remarks/>
        public long Y {
            get {
                return this.yField;
            }
            set {
                this.yField = value;
            }
        }
        
        /// <remarks/>
        public long Z {
            get {
                return this.zField;
            }
            set {
                this.zField = value;
            }
        }

		#endregion // Member Properties

		#region Serialization

		internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out long x, out long y, out long z)
		{
			// Missing attributes yield 0, so after Read a point without y cannot be told apart
			// from one with y="0".
			x = default(long);
			y = default(long);
			z = default(long);
			foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
			{
				Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo qNameInfo = av.AttributeName;
				string strictName = qNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
				switch (strictName)
				{
					// long.Parse throws FormatException on non-numeric text and OverflowException
					// outside the long range; "-12700" parses to -12700.
					case "x": x = long.Parse(av.Value, System.Globalization.CultureInfo.InvariantCulture); break;
					case "y": y = long.Parse(av.Value, System.Globalization.CultureInfo.InvariantCulture); break;
					case "z": z = long.Parse(av.Value, System.Globalization.CultureInfo.InvariantCulture); break;
				}
			}
		}

		/// <summary>
		/// Parameter order x, y, z matches Read's out parameters and the order the attributes are
		/// written.
		/// </summary>
		internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, long x, long y, long z)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "a"); //ns prefix is not important - won't be written anyway
			string attrValue = null;
			string attrName = null;
			// Written unconditionally, so a point read with missing attributes is written back
			// with explicit "0" values.
			attrName = "x"; attrValue = x.ToString(System.Globalization.CultureInfo.InvariantCulture); partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
			attrName = "y"; attrValue = y.ToString(System.Globalization.CultureInfo.InvariantCulture); partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
			attrName = "z"; attrValue = z.ToString(System.Globalization.CultureInfo.InvariantCulture); partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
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
