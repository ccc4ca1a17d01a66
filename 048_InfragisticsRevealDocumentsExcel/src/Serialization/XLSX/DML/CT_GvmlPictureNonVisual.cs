/*
 * Pairs the general drawing properties of a picture with its picture-specific non-visual
 * properties. Each one is filled by a SetProperty call for the matching child element id.
 */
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
    /// Complex Type: Common Structure for Non-Visual Properties of Picture In GVML
    /// </summary>
    internal class CT_GvmlPictureNonVisual : ISupportSetProperty
    {
        
        /// <summary>
        /// Null until a CNvPr child is supplied through SetProperty or the setter.
        /// </summary>
        private global::Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_NonVisualDrawingProps cNvPrField;
        
        /// <summary>
        /// Null until a CNvPicPr child is supplied.
        /// </summary>
        private global::Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_NonVisualPictureProperties cNvPicPrField;
        
        public CT_GvmlPictureNonVisual()
        {
        }
        
        /// <summary>
        /// Gets or sets the CNvPr value.
        /// </summary>
        public global::Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_NonVisualDrawingProps CNvPr
        {
            // Plain accessors with no checks, so either property may be null or be replaced at any
            // time.
            get
            {
                return this.cNvPrField;
            }
            set
            {
                this.cNvPrField = value;
            }
        }
        
        /// <summary>
        /// Gets or sets the CNvPicPr value.
        /// </summary>
        public global::Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_NonVisualPictureProperties CNvPicPr
        {
            get
            {
                return this.cNvPicPrField;
            }
            set
            {
                this.cNvPicPrField = value;
            }
        }
        
        /// <summary>
        /// Tests the picture-specific id first and then the general one. The 'as' casts store null
        /// for a value of the wrong type, and any other id is ignored.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            if ((propId == Elements.CNvPicPr))
            {
                // A repeated id overwrites the value stored before it.
                this.CNvPicPr = value as CT_NonVisualPictureProperties;
            }
            else if ((propId == Elements.CNvPr))
            {
                this.CNvPr = value as CT_NonVisualDrawingProps;
            }
        }
        
        /// <summary>
        /// Gives the runtime type name, so each instance shows its concrete class.
        /// </summary>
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
