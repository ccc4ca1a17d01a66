namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    using System;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

    /// <summary>
    /// CT_ObjectStyleDefaults
    /// </summary>
    internal class CT_ObjectStyleDefaults : ISupportSetProperty
    {

        #region Member Variables

        /// <summary>
        /// The shape, line and text defaults share one type, CT_DefaultShapeDefinition; only the
        /// property id decides which slot a parsed definition fills.
        /// </summary>
        private CT_DefaultShapeDefinition spDefField;

        private CT_DefaultShapeDefinition lnDefField;

        private CT_DefaultShapeDefinition txDefField;

        private CT_OfficeArtExtensionList extLstField;

        #endregion
        //CT_ObjectStyleDefaults

        #region Constructor
        /// <summary>
        /// Initializes a new instance of the <see cref="CT_ObjectStyleDefaults"/> class.
        /// </summary>
        public CT_ObjectStyleDefaults()
        {
        }
        #endregion //Constructor

        #region Properties

        #region SpDef
        /// <summary>
        /// Gets or sets the SpDef value 
        /// </summary>
        public CT_DefaultShapeDefinition SpDef
        {
            get
            {
                return this.spDefField;
            }
            set
            {
                this.spDefField = value;
            }
        }
        #endregion //SpDef
        #region LnDef
        /// <summary>
        /// Gets or sets the LnDef value 
        /// </summary>
        public CT_DefaultShapeDefinition LnDef
        {
            get
            {
                return this.lnDefField;
            }
            set
            {
                this.lnDefField = value;
            }
        }
        #endregion //LnDef
        #region TxDef
        /// <summary>
        /// Gets or sets the TxDef value 
        /// </summary>
        public CT_DefaultShapeDefinition TxDef
        {
            get
            {
                return this.txDefField;
            }
            set
            {
                this.txDefField = value;
            }
        }
        #endregion //TxDef
        #region ExtLst
        /// <summary>
        /// Gets or sets the ExtLst value 
        /// </summary>
        public CT_OfficeArtExtensionList ExtLst
        {
            get
            {
                return this.extLstField;
            }
            set
            {
                this.extLstField = value;
            }
        }
        #endregion //ExtLst
        #endregion //Properties

        #region Methods

        #region SetProperty
        /// <summary>
        /// Sets the value of the specified property
        /// </summary>
        /// <param name="propId">Property identifier</param>
        /// <param name="value">Property value</param>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            // Ids not listed are ignored; a repeated default replaces the earlier one.
            switch (propId)
            {
                case ElementPropertyIds.SpDef:         // SpDef_CT_DefaultShapeDefinition
                    // With "as", a value that is not a CT_DefaultShapeDefinition stores null and
                    // clears any earlier shape default.
                    this.SpDef = value as CT_DefaultShapeDefinition;
                    break;
                case ElementPropertyIds.LnDef:         // LnDef_CT_DefaultShapeDefinition
                    this.LnDef = value as CT_DefaultShapeDefinition;
                    break;
                // Routing a definition to TxDef rather than SpDef depends only on the id passed
                // in, because the value's type cannot tell them apart.
                case ElementPropertyIds.TxDef:         // TxDef_CT_DefaultShapeDefinition
                    this.TxDef = value as CT_DefaultShapeDefinition;
                    break;
                case ElementPropertyIds.ExtLst:        // ExtLst_CT_OfficeArtExtensionList
                    // A later ExtLst replaces an earlier one rather than merging with it.
                    this.ExtLst = value as CT_OfficeArtExtensionList;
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
