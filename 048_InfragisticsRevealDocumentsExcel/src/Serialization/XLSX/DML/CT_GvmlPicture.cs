/*
 * Holds a picture as five optional parts: non-visual picture properties, the image fill, shape
 * properties, style and an extension list. A reader fills it by calling SetProperty once for each
 * parsed child element, passing that child's id, and later code reads the parts through the
 * properties. Parts that never arrive stay null, and nothing here checks which parts are present
 * or in what order they came.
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
    /// Complex Type for Structure of Picture In GVML
    /// </summary>
    internal class CT_GvmlPicture : ISupportSetProperty
    {
        
        /// <summary>
        /// Holds the CT_GvmlPictureNonVisual object with the general and picture-specific
        /// non-visual properties. It stays null until an NvPicPr child arrives.
        /// </summary>
        private CT_GvmlPictureNonVisual nvPicPrField;
        
        /// <summary>
        /// Holds the image fill. It stays null until a BlipFill child arrives, so a picture with no
        /// image data is still a valid state for this object.
        /// </summary>
        private CT_BlipFillProperties_DML blipFillField;
        
        /// <summary>
        /// The shape properties of the picture. They are null unless an SpPr child is supplied.
        /// </summary>
        private CT_ShapeProperties_DML spPrField;
        
        /// <summary>
        /// The style of the picture. It is null unless a Style child is supplied.
        /// </summary>
        private global::Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_ShapeStyle styleField;
        
        /// <summary>
        /// Null unless an ExtLst child is supplied.
        /// </summary>
        private CT_OfficeArtExtensionList extLstField;
        
        public CT_GvmlPicture()
        {
        }
        
        /// <summary>
        /// Gets or sets the NonVisual Shape Properties value.
        /// </summary>
        public CT_GvmlPictureNonVisual NvPicPr
        {
            // The accessors do no checks, so callers may set null or replace any part at any time.
            get
            {
                return this.nvPicPrField;
            }
            set
            {
                this.nvPicPrField = value;
            }
        }
        
        /// <summary>
        /// Gets or sets the Binary Large Image Or Picture value.
        /// </summary>
        public CT_BlipFillProperties_DML BlipFill
        {
            get
            {
                return this.blipFillField;
            }
            set
            {
                this.blipFillField = value;
            }
        }
        
        /// <summary>
        /// Gets or sets the Attributes of Picture value.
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
        /// Sends each known element id to its field. An id that is not listed is ignored without
        /// error.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            // Each branch casts with 'as', so a value of the wrong type is stored as null and
            // overwrites whatever that field held before.
            if ((propId == Elements.NvPicPr))
            {
                this.NvPicPr = value as CT_GvmlPictureNonVisual;
            }
            else if ((propId == Elements.BlipFill))
            {
                // If BlipFill arrives twice, only the last value is kept.
                this.BlipFill = value as CT_BlipFillProperties_DML;
            }
            else if ((propId == Elements.SpPr))
            {
                this.SpPr = value as CT_ShapeProperties_DML;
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
        
        /// <summary>
        /// Gives the runtime type name, so a subclass reports its own name.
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
