/*
 * Holds a graphical object frame as four optional parts: non-visual frame properties, the graphic
 * content, a 2D transform and an extension list. A reader builds it by passing each parsed child
 * to SetProperty with its element id, and later code reads the parts back through the properties.
 * A part that never arrives stays null, and nothing here requires any part or any order.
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
    /// Complex Type for Structure of Graphical Object Frame In GVML
    /// </summary>
    internal class CT_GvmlGraphicalObjectFrame : ISupportSetProperty
    {
        
        /// <summary>
        /// Holds the CT_GvmlGraphicFrameNonVisual object, which pairs the general drawing
        /// properties with the frame-specific ones.
        /// </summary>
        private CT_GvmlGraphicFrameNonVisual nvGraphicFramePrField;
        
        /// <summary>
        /// The graphic content of the frame. It is null when no Graphic child was supplied.
        /// </summary>
        private global::Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_GraphicalObject graphicField;
        
        /// <summary>
        /// The 2D transform. It is null when no Xfrm child was supplied, so readers must allow for
        /// a missing transform.
        /// </summary>
        private global::Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_Transform2D xfrmField;
        
        /// <summary>
        /// Null unless an ExtLst child arrives.
        /// </summary>
        private CT_OfficeArtExtensionList extLstField;
        
        public CT_GvmlGraphicalObjectFrame()
        {
        }
        
        /// <summary>
        /// Gets or sets the Non-Visual Graphic Frame Properties value.
        /// </summary>
        public CT_GvmlGraphicFrameNonVisual NvGraphicFramePr
        {
            // The accessors do no checks, so a caller may assign null or swap any part directly.
            get
            {
                return this.nvGraphicFramePrField;
            }
            set
            {
                this.nvGraphicFramePrField = value;
            }
        }
        
        /// <summary>
        /// Gets or sets the Graphic value.
        /// </summary>
        public global::Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_GraphicalObject Graphic
        {
            get
            {
                return this.graphicField;
            }
            set
            {
                this.graphicField = value;
            }
        }
        
        /// <summary>
        /// Gets or sets the 2D Transformation value.
        /// </summary>
        public global::Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_Transform2D Xfrm
        {
            get
            {
                return this.xfrmField;
            }
            set
            {
                this.xfrmField = value;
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
        /// Finds the first branch whose element id matches and assigns that field. An id that
        /// matches no branch is ignored.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            // Each branch casts with 'as', so a value of the wrong type clears the field to null
            // instead of throwing.
            if ((propId == Elements.NvGraphicFramePr))
            {
                // A repeated id overwrites the part stored before it.
                this.NvGraphicFramePr = value as CT_GvmlGraphicFrameNonVisual;
            }
            else if ((propId == Elements.Graphic))
            {
                this.Graphic = value as CT_GraphicalObject;
            }
            else if ((propId == Elements.Xfrm))
            {
                this.Xfrm = value as CT_Transform2D;
            }
            else if ((propId == Elements.ExtLst))
            {
                this.ExtLst = value as CT_OfficeArtExtensionList;
            }
        }
        
        /// <summary>
        /// Gives the runtime type name, which makes nested frames easy to tell apart when
        /// debugging.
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
