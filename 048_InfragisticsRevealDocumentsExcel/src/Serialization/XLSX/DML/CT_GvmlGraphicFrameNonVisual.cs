/*
 * Pairs the general drawing properties of a graphic frame with its frame-specific non-visual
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
    /// Complex Type: Common Structure for Graphics Frame In GVML
    /// </summary>
    internal class CT_GvmlGraphicFrameNonVisual : ISupportSetProperty
    {
        
        /// <summary>
        /// Null until a CNvPr child is supplied through SetProperty or the setter.
        /// </summary>
        private global::Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_NonVisualDrawingProps cNvPrField;
        
        /// <summary>
        /// Null until a CNvGraphicFramePr child is supplied.
        /// </summary>
        private global::Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_NonVisualGraphicFrameProperties cNvGraphicFramePrField;
        
        public CT_GvmlGraphicFrameNonVisual()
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
        /// Gets or sets the Graphical Frame Properties value.
        /// </summary>
        public global::Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_NonVisualGraphicFrameProperties CNvGraphicFramePr
        {
            get
            {
                return this.cNvGraphicFramePrField;
            }
            set
            {
                this.cNvGraphicFramePrField = value;
            }
        }
        
        /// <summary>
        /// Tests the frame-specific id before the general one. The 'as' casts turn a value of the
        /// wrong type into a stored null, and any id not listed leaves both fields as they were.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            if ((propId == Elements.CNvGraphicFramePr))
            {
                // If the same id is sent twice, the second value wins.
                this.CNvGraphicFramePr = value as CT_NonVisualGraphicFrameProperties;
            }
            else if ((propId == Elements.CNvPr))
            {
                this.CNvPr = value as CT_NonVisualDrawingProps;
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
