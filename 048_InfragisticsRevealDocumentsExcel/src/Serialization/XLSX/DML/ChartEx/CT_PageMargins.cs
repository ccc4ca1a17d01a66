using System;
using System.Linq;

using System.Globalization;
using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
	#region CT_PageMargins Class
	/// <summary>
	/// Class to handle reading and writing the 'ChartEx' schema element.
	/// </summary>
	internal class CT_PageMargins
	{

		#region Member Variables

		private double lField;

		private double rField;

		private double tField;

		private double bField;

		private double headerField;

		private double footerField;
		#endregion //Member Variables	
		#region Public Properties

		/// <summary>
		/// Gets/sets the 'l' element.
		/// </summary>
		public double L
		{
			get
			{
				return this.lField;
			}
			set
			{
				this.lField = value;
			}
		}

		/// <summary>
		/// Gets/sets the 'r' element.
		/// </summary>
		public double R
		{
			get
			{
				return this.rField;
			}
			set
			{
				this.rField = value;
			}
		}

		/// <summary>
		/// Gets/sets the 't' element.
		/// </summary>
		public double T
		{
			get
			{
				return this.tField;
			}
			set
			{
				this.tField = value;
			}
		}

		/// <summary>
		/// Gets/sets the 'b' element.
		/// </summary>
		public double B
		{
			get
			{
				return this.bField;
			}
			set
			{
				this.bField = value;
			}
		}

		/// <summary>
		/// Gets/sets the 'header' element.
		/// </summary>
		public double Header
		{
			get
			{
				return this.headerField;
			}
			set
			{
				this.headerField = value;
			}
		}

		/// <summary>
		/// Gets/sets the 'footer' element.
		/// </summary>
		public double Footer
		{
			get
			{
				return this.footerField;
			}
			set
			{
				this.footerField = value;
			}
		}
		#endregion //Public Properties	

		#region Methods

		#region Read
		/// <summary>
		/// Reads an element from the 'http://schemas.microsoft.com/office/drawing/2014/chartex' schema namespace.
		/// </summary>
		/// <param name="partManager"></param>
		/// <param name="l">Out.The resulting 'l'.</param>
		/// <param name="r">Out.The resulting 'r'.</param>
		/// <param name="t">Out.The resulting 't'.</param>
		/// <param name="b">Out.The resulting 'b'.</param>
		/// <param name="header">Out.The resulting 'header'.</param>
		/// <param name="footer">Out.The resulting 'footer'.</param>
		internal static void Read(XmlPartManagerBase partManager, out double l, out double r, out double t, out double b, out double header, out double footer)
		{
			// Every value starts at zero, so a margin attribute missing from the element reads
			// back as 0 rather than failing.
			l = 0;
			r = 0;
			t = 0;
			b = 0;
			header = 0;
			footer = 0;
			// Attributes are matched by local name and unknown ones are skipped; if a name
			// repeats, the last value wins.
			foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
			{
				String localName = attr.AttributeName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (localName)
				{
					case "l":  // l = double
					{
						// Invariant culture keeps "0.75" parsing the same on machines whose
						// decimal separator is a comma; a malformed value throws instead of
						// falling back to zero.
						l = double.Parse(attr.Value, CultureInfo.InvariantCulture);
						break;
					}					
					case "r":  // r = double
					{
						r = double.Parse(attr.Value, CultureInfo.InvariantCulture);
						break;
					}					
					case "t":  // t = double
					{
						t = double.Parse(attr.Value, CultureInfo.InvariantCulture);
						break;
					}					
					case "b":  // b = double
					{
						b = double.Parse(attr.Value, CultureInfo.InvariantCulture);
						break;
					}					
					case "header":  // header = double
					{
						header = double.Parse(attr.Value, CultureInfo.InvariantCulture);
						break;
					}					
					case "footer":  // footer = double
					{
						footer = double.Parse(attr.Value, CultureInfo.InvariantCulture);
						break;
					}					
				}
			}
		}
		#endregion Read

		#region Write
		/// <summary>
		/// Writes an element for the 'http://schemas.microsoft.com/office/drawing/2014/chartex' schema namespace.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, String elementName, double b, double footer, double header, double l, double r, double t)
		{
			// The element is opened under the "cx" prefix, and all six attributes are always
			// written, even when they are zero.
			partManager.XmlWriteManager.WriteStartElement(elementName, "cx");
			String strValue = null;
			String attrName = null;
			attrName = "b";
			// The "R" round-trip format writes enough digits for the value to parse back to the
			// same double, e.g. 0.1 stays "0.1" and 1/3 keeps all its digits.
			strValue = b.ToString("R", CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
			attrName = "footer";
			strValue = footer.ToString("R", CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
			attrName = "header";
			strValue = header.ToString("R", CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
			attrName = "l";
			strValue = l.ToString("R", CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
			attrName = "r";
			strValue = r.ToString("R", CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
			attrName = "t";
			strValue = t.ToString("R", CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
		}
		#endregion Write
		#endregion //Methods


		#region Base Class Overrides

		#region ToString
		/// <summary>
		/// Returns a string representation of this instance
		/// </summary>
		public override string ToString ()
		{
			Type type = this.GetType();
			if (type == null)
			{
				return base.ToString();
			}

			return type.Name;
		}
		#endregion //ToString
		#endregion //Base Class Overrides
	}

	#endregion //CT_PageMargins Class
}
