namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    using System;
    using System.Collections.Generic;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

    /// <summary>
    /// CT_PresetTextShape
    /// </summary>
    internal class CT_PresetTextShape : ISupportSetProperty
    {

        #region Member Variables

        /// <summary>
        /// Has no setter path through SetProperty; adjust values only arrive if they are assigned
        /// directly.
        /// </summary>
        private List<CT_GeomGuide> avLstField;

        private ST_TextShapeType prstField;

        #endregion
        //CT_PresetTextShape

        #region Constructor
        /// <summary>
        /// Initializes a new instance of the <see cref="CT_PresetTextShape"/> class.
        /// </summary>
        public CT_PresetTextShape()
        {
        }
        #endregion //Constructor

        #region Properties

        #region AvLst
        /// <summary>
        /// Gets or sets the AvLst value 
        /// </summary>
        /// <remarks>
        /// <para class="body">This element specifies all the adjust values that are applied to this preset geometry. These values differ for each geometry, and controls the look and feel of the geometry. Whenever an adjust value is adjusted via this collection, all other gd elements which reference that adjust value location must be adjusted accordingly.</para>
        /// </remarks>
        public List<CT_GeomGuide> AvLst
        {
            get
            {
                return this.avLstField;
            }
            set
            {
                this.avLstField = value;
            }
        }
        #endregion //AvLst
        #region Prst
        /// <summary>
        /// Gets or sets the Prst value 
        /// </summary>
        /// <remarks>
        /// <para class="body">This attribute specifies the preset shape geometry that shall be used to render the current shape, without any user modification. The text shape preset and its associated guide lists are listed here. Each Preset has a short description before the listing, and each guide name has a short description located next to it as well.</para> 
        /// </remarks>
        public ST_TextShapeType Prst
        {
            get
            {
                return this.prstField;
            }
            set
            {
                this.prstField = value;
            }
        }
        #endregion //Prst
        #endregion //Properties

        #region Methods
        #region Read
        internal static void Read(XmlPartManagerBase partManager, out ST_TextShapeType prst)
        {
			// textNoShape is the fallback both when prst is missing and when its text does not
			// parse.
			prst = ST_TextShapeType.textNoShape; 
			foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
			{
                var attrQualifiedName = av.AttributeName;
                string attrName = attrQualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (attrName)
				{
					// An unknown preset name maps to textNoShape instead of throwing, so a bad
					// value is replaced on the next save.
					case "prst": prst = XmlNamespaceDefinitionBase.ParseAttributeEnumValue(av.Value, ST_TextShapeType.textNoShape); break;
				}
			}
        }
        #endregion //Read

		#region Write
		internal static void Write(XmlPartManagerBase partManager, string elementName, ST_TextShapeType prst)        
		{
			// The element is left open for the caller.
			partManager.XmlWriteManager.WriteStartElement(elementName, "a");
			string value = null;
			string attrName = null;
// Always written, so a shape read without prst is saved with the textNoShape name.
attrName = "prst"; value = XmlNamespaceDefinitionBase.GetEnumAttributeString(prst); partManager.XmlWriteManager.WriteAttribute(attrName, value);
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

        #region ISupportSetProperty Members

        /// <summary>
        /// The explicit interface method has an empty body, so child elements such as the adjust
        /// list are discarded when they come through this path.
        /// </summary>
        void ISupportSetProperty.SetProperty(ElementPropertyIds propId, object value)
        {
        }

		#endregion //ISupportSetProperty Members        
        #endregion //Methods
    }
}
