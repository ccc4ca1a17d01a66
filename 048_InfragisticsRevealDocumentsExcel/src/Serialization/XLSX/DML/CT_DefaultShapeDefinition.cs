namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    using System;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

    /// <summary>
    /// CT_DefaultShapeDefinition
    /// </summary>
    internal class CT_DefaultShapeDefinition : ISupportSetProperty
    {

        #region Member Variables

        /// <summary>
        /// All five children are optional and stay null until the matching child element is read.
        /// </summary>
        private CT_ShapeProperties_DML spPrField;

        private CT_TextBodyProperties_DML bodyPrField;

        private CT_TextListStyle_DML lstStyleField;

        private CT_ShapeStyle styleField;
 
        private CT_OfficeArtExtensionList extLstField;

        #endregion
        //CT_DefaultShapeDefinition

        #region Constructor
        /// <summary>
        /// Initializes a new instance of the <see cref="CT_DefaultShapeDefinition"/> class.
        /// </summary>
        public CT_DefaultShapeDefinition()
        {
        }
        #endregion //Constructor

        #region Properties

        #region SpPr
        /// <summary>
        /// Gets or sets the SpPr value 
        /// </summary>
        public CT_ShapeProperties_DML SpPr
        {
            get
            {
                return this.spPrField;
            }
            set
            {
                this.spPrField = value;
            }
        }
        #endregion //SpPr
        #region BodyPr
        /// <summary>
        /// Gets or sets the BodyPr value 
        /// </summary>
        public CT_TextBodyProperties_DML BodyPr
        {
            get
            {
                return this.bodyPrField;
            }
            set
            {
                this.bodyPrField = value;
            }
        }
        #endregion //BodyPr
        #region LstStyle
        /// <summary>
        /// Gets or sets the LstStyle value 
        /// </summary>
        public CT_TextListStyle_DML LstStyle
        {
            get
            {
                return this.lstStyleField;
            }
            set
            {
                this.lstStyleField = value;
            }
        }
        #endregion //LstStyle
        #region Style
        /// <summary>
        /// Gets or sets the Style value 
        /// </summary>
        public CT_ShapeStyle Style
        {
            get
            {
                return this.styleField;
            }
            set
            {
                this.styleField = value;
            }
        }
        #endregion //Style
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
            // Each child id fills one slot; a repeated child replaces the earlier value and the
            // last one wins.
            switch (propId)
            {
                case ElementPropertyIds.SpPr:          // SpPr_CT_ShapeProperties_DML
                    // With "as", a value of the wrong type stores null and clears the slot.
                    this.SpPr = value as CT_ShapeProperties_DML;
                    break;
                case ElementPropertyIds.BodyPr:        // BodyPr_CT_TextBodyProperties_DML
                    this.BodyPr = value as CT_TextBodyProperties_DML;
                    break;
                case ElementPropertyIds.LstStyle:      // LstStyle_CT_TextListStyle_DML
                    this.LstStyle = value as CT_TextListStyle_DML;
                    break;
                case ElementPropertyIds.Style:         // Style_CT_ShapeStyle
                    this.Style = value as CT_ShapeStyle;
                    break;
                // Uses the same ExtLst id as the shape properties; the id alone selects the slot
                // here.
                case ElementPropertyIds.ExtLst:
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
