/*
 * Holds sphere coordinates as three 32-bit integers, lat, lon and rev, and converts them to and
 * from XML attributes. Read parses the attributes of the reader's current element with the
 * invariant culture into out parameters, leaving absent ones at 0. Write opens an element, always
 * writes all three and leaves it open for the caller.
 */
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML {
    
    
    /// <summary>
    /// Sphere Coordinates
    /// </summary>
    internal class CT_SphereCoords {
        
        private int latField;
        
        private int lonField;
        
        private int revField;
        
		#region Member Properties

		/// <remarks/>
		public int Lat {
            get {
                return this.latField;
            }
            set {
                this.latField = value;
            }
        }
        
        /// <remarks/>
        public int Lon {
            get {
                return this.lonField;
            }
            set {
                this.lonField = value;
            }
        }
        
        /// <remarks/>
        public int Rev {
            get {
                return this.revField;
            }
            set {
                this.revField = value;
            }
        }

		#endregion // Member Properties

		#region Serialization

		internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out int lat, out int lon, out int rev)
		{
			// Defaults of 0 stand for any attribute the element lacks.
			lat = default(int);
			lon = default(int);
			rev = default(int);
			foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
			{
				Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo qNameInfo = av.AttributeName;
				string strictName = qNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
				switch (strictName)
				{
					// int.Parse throws OverflowException for a value beyond int range, such as
					// "2147483648", and FormatException for non-numeric text.
					case "lat": lat = int.Parse(av.Value, System.Globalization.CultureInfo.InvariantCulture); break;
					case "lon": lon = int.Parse(av.Value, System.Globalization.CultureInfo.InvariantCulture); break;
					case "rev": rev = int.Parse(av.Value, System.Globalization.CultureInfo.InvariantCulture); break;
				}
			}
		}

		internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, int lat, int lon, int rev)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "a"); //ns prefix is not important - won't be written anyway
			string attrValue = null;
			string attrName = null;
			// All three are written even when 0, so attributes that were absent and read as 0 come
			// back as explicit "0".
			attrName = "lat"; attrValue = lat.ToString(System.Globalization.CultureInfo.InvariantCulture); partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
			attrName = "lon"; attrValue = lon.ToString(System.Globalization.CultureInfo.InvariantCulture); partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
			attrName = "rev"; attrValue = rev.ToString(System.Globalization.CultureInfo.InvariantCulture); partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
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
