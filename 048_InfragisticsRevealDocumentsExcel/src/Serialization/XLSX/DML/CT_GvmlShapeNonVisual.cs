/*
 * Pairs the general drawing properties of a shape with its shape-specific non-visual properties.
 * Each one is filled by a SetProperty call as the matching child element is read.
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
    /// Complex Type: Common Structure for  Non-Visual Properties of Shape In GVML
    /// </summary>
    internal class CT_GvmlShapeNonVisual : ISupportSetProperty
    {
        
        /// <summary>
        /// Null until a CNvPr child arrives or the setter is called.
        /// </summary>
        private global::Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_NonVisualDrawingProps cNvPrField;
        
        /// <summary>
        /// Null until a CNvSpPr child arrives.
        /// </summary>
        private global::Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_NonVisualDrawingShapeProps cNvSpPrField;
        
        public CT_GvmlShapeNonVisual()
        {
        }
        
        /// <summary>
        /// Gets or sets the CNvPr value.
        /// </summary>
        public global::Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_NonVisualDrawingProps CNvPr
        {
            // Plain accessors with no checks, so null is a normal state for both properties.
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
        /// Gets or sets the CNvSpPr value.
        /// </summary>
        public global::Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_NonVisualDrawingShapeProps CNvSpPr
        {
            get
            {
                return this.cNvSpPrField;
            }
            set
            {
                this.cNvSpPrField = value;
            }
        }
        
        /// <summary>
        /// Tests the general id first, then the shape-specific one. A value of the wrong type
        /// becomes a stored null through 'as', and an unknown id changes nothing.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            if ((propId == Elements.CNvPr))
            {
                // If this id is sent again, the later value replaces this one.
                this.CNvPr = value as CT_NonVisualDrawingProps;
            }
            else if ((propId == Elements.CNvSpPr))
            {
                this.CNvSpPr = value as CT_NonVisualDrawingShapeProps;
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
