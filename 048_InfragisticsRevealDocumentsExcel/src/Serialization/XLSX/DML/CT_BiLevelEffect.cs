/*
 * Holds the threshold of a bi-level effect and converts it to and from a "thresh" attribute. Read
 * and Write are static and work on a bare int rather than an instance, so a caller moves the value
 * into or out of Thresh itself. Write opens the element with the "a" prefix, writes the attribute,
 * and leaves the element open.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    using System;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

    /// <summary>
    /// (Bi-Level Effect) This element specifies a bi-level (black/white) effect.
    /// </summary>
    internal class CT_BiLevelEffect
    {
        #region Member Variables

        private int threshField;

        #endregion
        //CT_BiLevelEffect

        #region Constructor
        /// <summary>
        /// Initializes a new instance of the <see cref="CT_BiLevelEffect"/> class.
        /// </summary>
        public CT_BiLevelEffect()
        {
        }
        #endregion //Constructor

        #region Properties

        #region Thresh
        /// <summary>
        /// Gets or sets the Thresh value 
        /// </summary>
        public int Thresh
        {
            get
            {
                return this.threshField;
            }
            set
            {
                this.threshField = value;
            }
        }
        #endregion //Thresh
        #endregion //Properties

        #region Methods
        #region Read
        internal static void Read(XmlPartManagerBase partManager, out int thresh)
        {
			// If the element has no "thresh" attribute, the out value stays 0.
			thresh = 0;
			foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
			{
                var attrQualifiedName = av.AttributeName;
                // Each name is resolved through the document manager before matching; any name
                // other than "thresh" is ignored.
                string attrName = attrQualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (attrName)
				{
					// Parsing uses the invariant culture and throws on text that is not an integer
					// or does not fit an int; a repeated attribute leaves the last value.
					case "thresh": thresh = (int)Int32.Parse(av.Value, System.Globalization.CultureInfo.InvariantCulture); break;
				}
			}
        }
        #endregion //Read

		#region Write
		internal static void Write(XmlPartManagerBase partManager, string elementName, int thresh)        
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "a");
			string value = null;
			string attrName = null;
// The attribute is written every time, even when thresh is 0, and uses the invariant culture, so
// 50000 becomes "50000" with no group separators.
attrName = "thresh"; value = thresh.ToString(System.Globalization.CultureInfo.InvariantCulture); partManager.XmlWriteManager.WriteAttribute(attrName, value);
		}
		#endregion //Write
        #region ToString
        /// <summary>
        /// Returns the name of the type
        /// </summary>
        /// <returns>The name of the type</returns>
        public override string ToString()
        {
            Type t = this.GetType();
            // GetType never returns null, so this returns the class name.
            return (t == null) ? base.ToString() : t.Name;
        }
        #endregion //ToString
        #endregion //Methods
    }
}
