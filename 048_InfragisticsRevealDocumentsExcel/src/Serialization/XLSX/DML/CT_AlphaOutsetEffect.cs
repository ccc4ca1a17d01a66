namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    using System;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

    /// <summary>
    /// (Alpha Outset Effect) This element specifies an outset (grow or shrink) effect on the specified sibling container.
    /// </summary>
    /// <remarks><para>A negative rad outsets inward (shrinks) and a positive outsets outward (grows) by the amount specified relative to the sibling container.</para></remarks>
    internal class CT_AlphaOutsetEffect
    {
        #region Constants

        // Default values
        internal const long DefaultRad = 0;

        #endregion
        //Constants

        #region Member Variables

        private long? radField;

        #endregion
        //CT_AlphaOutsetEffect

        #region Constructor
        /// <summary>
        /// Initializes a new instance of the <see cref="CT_AlphaOutsetEffect"/> class.
        /// </summary>
        public CT_AlphaOutsetEffect()
        {
        }
        #endregion //Constructor

        #region Properties

        #region Rad
        /// <summary>
        /// Gets or sets the Rad value 
        /// </summary>
        /// <remarks>
        /// <para class="body">This attribute specifies the amount of outset in EMUs.</para>
        /// </remarks>
        public long? Rad
        {
            get
            {
                return this.radField;
            }
            set
            {
                this.radField = value;
            }
        }
        #endregion //Rad
        #endregion //Properties

        #region Methods
        #region Read
        /// <summary>
        /// Starts from null so a missing rad attribute stays distinct from an explicit 0, which
        /// equals DefaultRad.
        /// </summary>
        internal static void Read(XmlPartManagerBase partManager, out long? rad)
        {
			rad = null; 
			foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
			{
                var attrQualifiedName = av.AttributeName;
                string attrName = attrQualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (attrName)
				{
					// Parsed as Int64 because the outset is in EMUs; a negative value is accepted
					// and means the container shrinks.
					case "rad": rad = (Int64)Int64.Parse(av.Value, System.Globalization.CultureInfo.InvariantCulture); break;
				}
			}
        }
        #endregion //Read

		#region Write
		/// <summary>
		/// Leaves the element open; the caller is responsible for ending it.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, long? rad = null)        
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "a");
			string value = null;
			string attrName = null;
// A null rad writes no attribute, so a round trip does not add rad="0".
if (rad != null)
{
    attrName = "rad"; value = rad.Value.ToString(System.Globalization.CultureInfo.InvariantCulture); partManager.XmlWriteManager.WriteAttribute(attrName, value);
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
