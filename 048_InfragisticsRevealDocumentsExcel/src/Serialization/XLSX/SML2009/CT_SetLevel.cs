/*
 * Converts the single integer hierarchy attribute of a set level element. Read parses it from the
 * element the read manager is on, Write opens an element and always writes it, and the Hierarchy
 * property holds the value in between.
 */
using System.Globalization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    internal class CT_SetLevel
    {
        #region Constructor
        /// <summary>
		/// Initializes a new instance of the <see cref="CT_SetLevel">CT_SetLevel</see> class.
		/// </summary>
        public CT_SetLevel()
        {
        }
		#endregion //Constructor

		#region Properties

		#region Hierarchy

		/// <summary>
        /// Gets or Sets the value of 'hierarchy' attribute. 
		/// </summary>
        public int Hierarchy
        {
            get
            {
                return this.hierarchyField;
            }
            set
            {
                this.hierarchyField = value;
            }
        }
		#endregion //Hierarchy

		#endregion //Properties

		#region Methods

		#region Read
		internal static void Read(XmlPartManagerBase partManager, out int hierarchy)
        {
			// Unlike the nullable attributes in the sibling classes, hierarchy is a plain int. A
			// missing attribute therefore reads as 0 and cannot be told apart from an explicit
			// "0".
			hierarchy = 0;

			foreach (AttributeValue a in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attrName = a.AttributeName;
                string strictQualifiedName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (strictQualifiedName)
                {
                    case "hierarchy":
						// int.Parse in the invariant culture accepts a sign, so "-1" gives -1.
						// Non-numeric text throws FormatException and a value outside the Int32
						// range throws OverflowException; neither is caught here.
						hierarchy = int.Parse(a.Value, CultureInfo.InvariantCulture);
						break;
                }
			}
        }
		#endregion

		#region Write
		internal static void Write(XmlPartManagerBase partManager, string elementName, int hierarchy)
		{
			// The element is left open for the caller to end.
			partManager.XmlWriteManager.WriteStartElement(elementName);
			string attrStr = null;
			string attrName = null;

			// An int cannot be null, so the attribute is written on every call; a 0 that came from
			// a missing attribute goes back out as hierarchy="0".
			attrName = "hierarchy";
			attrStr = hierarchy.ToString(CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(attrName, attrStr);
		}
		#endregion

		#endregion //Methods

		#region Member Variables

		private int hierarchyField;

		#endregion //Member Variables
    }
}
