namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    using System;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

    /// <summary>
    /// (Effect Reference) This element defines a reference to a previously define effect
    /// </summary>
    /// <remarks>
    /// <para>The Reference list allows you to use a style matrix to apply prepackaged effects, like shadows and glows.  These are defined in the EffectStyles portion of the theme.</para>
    /// </remarks>
    internal class CT_EffectReference
    {
        #region Member Variables

        /// <summary>
        /// Kept as the raw attribute text; nothing here checks that it names an existing effect
        /// style.
        /// </summary>
        private string refField;

        #endregion
        //CT_EffectReference

        #region Constructor
        /// <summary>
        /// Initializes a new instance of the <see cref="CT_EffectReference"/> class.
        /// </summary>
        public CT_EffectReference()
        {
        }
        #endregion //Constructor

        #region Properties

        #region Ref
        /// <summary>
        /// Gets or sets the Ref value 
        /// </summary>
        public string Ref
        {
            get
            {
                return this.refField;
            }
            set
            {
                this.refField = value;
            }
        }
        #endregion //Ref
        #endregion //Properties

        #region Methods
        #region Read
        internal static void Read(XmlPartManagerBase partManager, out string @ref)
        {
			// Stays null when the ref attribute is absent.
			@ref = null; 
			foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
			{
                var attrQualifiedName = av.AttributeName;
                string attrName = attrQualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (attrName)
				{
					// No parsing takes place, so an empty string is kept as empty and stays
					// distinct from null.
					case "ref": @ref = av.Value; break;
				}
			}
        }
        #endregion //Read

		#region Write
		internal static void Write(XmlPartManagerBase partManager, string elementName, string @ref)        
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "a");
			string value = null;
			string attrName = null;
// Only null suppresses the attribute; an empty string is still written as ref="".
if (@ref != null)
{
    attrName = "ref"; value = @ref; partManager.XmlWriteManager.WriteAttribute(attrName, value);
}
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
