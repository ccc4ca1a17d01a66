namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    using System;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

    /// <summary>
    /// CT_StyleMatrixReference
    /// </summary>
    /// <remarks>
    /// <para class="body">This element defines a style matrix reference.  This corresponds to a specified style in the style matrix.  The idx attribute chooses the preset that is used.</para>
    /// </remarks>
    internal class CT_StyleMatrixReference_DML : ISupportSetProperty
    {

        #region Member Variables

        /// <summary>
        /// Unsigned, so a negative idx in the file makes UInt32.Parse throw instead of being
        /// stored.
        /// </summary>
        private uint idxField;

        private EG_ColorChoice_DML _group;

        #endregion
        //CT_StyleMatrixReference_DML

        #region Constructor
        /// <summary>
        /// Initializes a new instance of the <see cref="CT_StyleMatrixReference_DML"/> class.
        /// </summary>
        public CT_StyleMatrixReference_DML()
        {
        }
        #endregion //Constructor

        #region Properties

        #region Idx
        /// <summary>
        /// Gets or sets the Idx value 
        /// </summary>
        /// <remarks>
        /// <para class="body">This attribute defines the index into the StyleMatrix for this style reference.</para>
        /// </remarks>
        public uint Idx
        {
            get
            {
                return this.idxField;
            }
            set
            {
                this.idxField = value;
            }
        }
        #endregion //Idx

        #region Group
        /// <summary>
        /// Gets the Group instance
        /// </summary>
        public EG_ColorChoice_DML Group
        {
            get 
            { 
                // Reading Group allocates the colour group, so it never returns null.
                if (this._group == null)
                    this._group = new EG_ColorChoice_DML();

                return this._group;
            }
        }
        #endregion //Group
        #endregion //Properties

        #region Methods
        #region Read
        internal static void Read(XmlPartManagerBase partManager, out uint idx)
        {
			// An absent idx reads as 0, which is the same as an explicit first index.
			idx = 0; 
			foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
			{
                var attrQualifiedName = av.AttributeName;
                string attrName = attrQualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (attrName)
				{
					// Throws on malformed, negative or over-range text; the invariant culture
					// keeps parsing locale-independent.
					case "idx": idx = (uint)UInt32.Parse(av.Value, System.Globalization.CultureInfo.InvariantCulture); break;
				}
			}
        }
        #endregion //Read

		#region Write
		internal static void Write(XmlPartManagerBase partManager, string elementName, uint idx)        
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "a");
			string value = null;
			string attrName = null;
// Always written, so idx="0" is emitted even when the source left it out.
attrName = "idx"; value = idx.ToString(System.Globalization.CultureInfo.InvariantCulture); partManager.XmlWriteManager.WriteAttribute(attrName, value);
		}
		#endregion //Write
        #region SetProperty
        /// <summary>
        /// Sets the value of the specified property
        /// </summary>
        /// <param name="propId">Property identifier</param>
        /// <param name="value">Property value</param>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                // Every child goes to the colour group; ids it does not own are dropped.
                default:
                    // Element Groups
                    if (this.Group.HasProperty(propId))
                        this.Group.SetProperty(propId, value);
                    break;
            }
        }
        #endregion //SetProperty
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
