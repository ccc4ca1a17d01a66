/*
 * Converts the two string attributes u and d of a tuple set row item between XML and plain
 * strings. Read collects them from the element the read manager is currently on, and Write opens
 * an element and writes d then u, each only when it is not null. The U and D properties hold the
 * values between calls. Neither string is parsed or validated.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    internal class CT_TupleSetRowItem
    {
        #region Constructor
        /// <summary>
		/// Initializes a new instance of the <see cref="CT_TupleSetRowItem">CT_TupleSetRowItem</see> class.
		/// </summary>
        public CT_TupleSetRowItem()
        {
        }
		#endregion //Constructor

		#region Properties

		#region U
		/// <summary>
        /// Gets or Sets the value of 'u' attribute.
		/// </summary>
        public string U
        {
            get
            {
                return this.uField;
            }
            set
            {
                this.uField = value;
            }
        }
		#endregion //U

		#region D
		/// <summary>
        /// Gets or Sets the value of 'd' attribute.
		/// </summary>
        public string D
        {
            get
            {
                return this.dField;
            }
            set
            {
                this.dField = value;
            }
        }
		#endregion //D

		#endregion //Properties

		#region Methods

		#region Read
		/// <summary>
		/// Both outputs start as null, so an item that lacks either attribute reports it as null;
		/// any other attribute is skipped.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out string u, out string d)
        {
			u = null;

			d = null;

			foreach (AttributeValue a in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attrName = a.AttributeName;
                string strictQualifiedName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (strictQualifiedName)
                {
                    case "u":
						u = a.Value;
						break;
                    case "d":
						d = a.Value;
						break;
                }
			}
        }
		#endregion

		#region Write
		/// <summary>
		/// The parameters run d then u, the reverse of Read's out parameters, so a positional call
		/// such as Write(pm, name, x, y) writes d=x and u=y. The element stays open for the caller
		/// to end.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, string d = null, string u = null)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName);
			string attrStr = null;
			string attrName = null;

			if (d != null)
			{
				attrName = "d";
				attrStr = d;
				partManager.XmlWriteManager.WriteAttribute(attrName, attrStr);
			}

			// u is written after d, so the attributes are in alphabetical order; an empty string
			// is still written, and only null is skipped.
			if (u != null)
			{
				attrName = "u";
				attrStr = u;
				partManager.XmlWriteManager.WriteAttribute(attrName, attrStr);
			}
		}
		#endregion

		#endregion //Methods

		#region Member Variables

		private string uField;

		private string dField;

		#endregion //Member Variables
    }
}
