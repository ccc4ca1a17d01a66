namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	using System;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.Archive;
using Infragistics.Reveal.Documents.OpenXml.Core.FileFormat;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Core;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.OOXMLGenerator.Common;


	
	// 
	// This code was auto-generated.
	// 
	
    
    /// <summary>
    /// Complex Type for Structure of Object Which is Graphical, But Not a Picture In gvmlDrawingML
    /// </summary>
    internal class CT_GvmlShape : ISupportSetProperty
    {
        
        /// <summary>
        /// Every child starts as null and is filled only by SetProperty or the setters, so readers
        /// must check each one for null.
        /// </summary>
        private CT_GvmlShapeNonVisual nvSpPrField;
        
        private CT_ShapeProperties_DML spPrField;
        
        private CT_GvmlTextShape txSpField;
        
        private global::Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_ShapeStyle styleField;
        
        private CT_OfficeArtExtensionList extLstField;
        
        public CT_GvmlShape()
        {
        }
        
        /// <summary>
        /// Gets or sets the NonVisual Properties of Generic Shape value.
        /// </summary>
        public CT_GvmlShapeNonVisual NvSpPr
        {
            get
            {
                return this.nvSpPrField;
            }
            set
            {
                this.nvSpPrField = value;
            }
        }
        
        /// <summary>
        /// Gets or sets the Attributes of Graphical Object value.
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
        
        /// <summary>
        /// Gets or sets the Text-Only  Portion of Shape value.
        /// </summary>
        public CT_GvmlTextShape TxSp
        {
            get
            {
                return this.txSpField;
            }
            set
            {
                this.txSpField = value;
            }
        }
        
        /// <summary>
        /// Gets or sets the Style value.
        /// </summary>
        public global::Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_ShapeStyle Style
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
        
        /// <summary>
        /// Gets or sets the Future Feature Data Storage Area value.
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
        
        /// <summary>
        /// Each recognised id replaces the stored child outright. A second value for the same id
        /// overwrites the first rather than merging with it. An unknown id is ignored, and a value
        /// of the wrong type is stored as null.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            if ((propId == Elements.NvSpPr))
            {
                this.NvSpPr = value as CT_GvmlShapeNonVisual;
            }
            else if ((propId == Elements.SpPr))
            {
                this.SpPr = value as CT_ShapeProperties_DML;
            }
            else if ((propId == Elements.TxSp))
            {
                this.TxSp = value as CT_GvmlTextShape;
            }
            else if ((propId == Elements.Style))
            {
                this.Style = value as CT_ShapeStyle;
            }
            else if ((propId == Elements.ExtLst))
            {
                this.ExtLst = value as CT_OfficeArtExtensionList;
            }
        }
        
        public override string ToString()
        {
            Type currentType = this.GetType();
            if ((currentType != null))
            {
                return currentType.Name;
            }
            return base.ToString();
        }
    }
}
