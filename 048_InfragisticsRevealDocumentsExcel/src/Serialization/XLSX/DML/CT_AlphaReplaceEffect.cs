namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    using System;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

    /// <summary>
    /// (Alpha Replace Effect) This element specifies a replacement of alpha values of a particular input effect.
    /// </summary>
    /// <remarks><para>The replace effect holds a single attribute that specifies the exact alpha value for the childs effect. It replaces the alpha
    /// component of any specified color with the exact specified alpha value.</para></remarks>
    internal class CT_AlphaReplaceEffect
    {
        #region Member Variables

        /// <summary>
        /// Non-nullable, so a missing attribute and an explicit zero cannot be told apart once
        /// read.
        /// </summary>
        private int aField;

        #endregion
        //CT_AlphaReplaceEffect

        #region Constructor
        /// <summary>
        /// Initializes a new instance of the <see cref="CT_AlphaReplaceEffect"/> class.
        /// </summary>
        public CT_AlphaReplaceEffect()
        {
        }
        #endregion //Constructor

        #region Properties

        #region A
        /// <summary>
        /// Gets or sets the A value 
        /// </summary>
        public int A
        {
            get
            {
                return this.aField;
            }
            set
            {
                this.aField = value;
            }
        }
        #endregion //A
        #endregion //Properties

        #region Methods
        #region Read
        internal static void Read(XmlPartManagerBase partManager, out int a)
        {
			// A missing a attribute yields 0, not an error.
			a = 0; 
			foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
			{
                var attrQualifiedName = av.AttributeName;
                string attrName = attrQualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (attrName)
				{
					// Int32.Parse throws on malformed or overflowing text; the invariant culture
					// makes the parse independent of locale.
					case "a": a = (int)Int32.Parse(av.Value, System.Globalization.CultureInfo.InvariantCulture); break;
				}
			}
        }
        #endregion //Read

		#region Write
		internal static void Write(XmlPartManagerBase partManager, string elementName, int a)        
		{
			// The element is left open for the caller to end.
			partManager.XmlWriteManager.WriteStartElement(elementName, "a");
			string value = null;
			string attrName = null;
// The attribute is always written, so an element read without a still gets a="0" on save.
attrName = "a"; value = a.ToString(System.Globalization.CultureInfo.InvariantCulture); partManager.XmlWriteManager.WriteAttribute(attrName, value);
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
            return (t == null) ? base.ToString() : t.Name;
        }
        #endregion //ToString
        #endregion //Methods
    }
}
