/*
 * Holds a ratio as a numerator n and a denominator d, both 64-bit integers, and moves them between
 * XML attributes and values. Read fills the two out parameters from the reader's current element.
 * Write opens an element, writes both attributes and leaves the element open for the caller to
 * close.
 */
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML {
    
    
    /// <summary>
    /// Ratio
    /// </summary>
    internal class CT_Ratio {
        
        private long nField;
        
        private long dField;
        
		#region Member Properties

		/// <remarks/>
		public long N {
            get {
                return this.nField;
            }
            set {
                this.nField = value;
            }
        }
        
        /// <remarks/>
        public long D {
            get {
                return this.dField;
            }
            set {
                this.dField = value;
            }
        }

		#endregion // Member Properties

		#region Serialization

		internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out long n, out long d)
		{
			// Missing attributes give 0, so a ratio read without d has a denominator of 0.
			n = default(long);
			d = default(long);
			foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
			{
				Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo qNameInfo = av.AttributeName;
				string strictName = qNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
				switch (strictName)
				{
					// Parsed with the invariant culture; text outside the long range throws
					// OverflowException.
					case "n": n = long.Parse(av.Value, System.Globalization.CultureInfo.InvariantCulture); break;
					case "d": d = long.Parse(av.Value, System.Globalization.CultureInfo.InvariantCulture); break;
				}
			}
		}

		/// <summary>
		/// Takes d before n, the reverse of Read's out parameters, and writes the attributes in
		/// that order, so callers must pass the denominator first. For example, Write(pm, name, 2,
		/// 1) emits d="2" n="1".
		/// </summary>
		internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, long d, long n)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "a"); //ns prefix is not important - won't be written anyway
			string attrValue = null;
			string attrName = null;
			attrName = "d"; attrValue = d.ToString(System.Globalization.CultureInfo.InvariantCulture); partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
			attrName = "n"; attrValue = n.ToString(System.Globalization.CultureInfo.InvariantCulture); partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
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
