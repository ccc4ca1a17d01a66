/*
 * Pairs the general drawing properties of a group shape with its group-specific non-visual
 * properties. Each one is filled by a SetProperty call as the matching child element is read.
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
    /// Complex Type: COmmon Structure for Group Shape Non-Visual Properties In GVML
    /// </summary>
    internal class CT_GvmlGroupShapeNonVisual : ISupportSetProperty
    {
        
        /// <summary>
        /// Null until a CNvPr child arrives or the setter is called.
        /// </summary>
        private global::Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_NonVisualDrawingProps cNvPrField;
        
        /// <summary>
        /// Null until a CNvGrpSpPr child arrives.
        /// </summary>
        private global::Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_NonVisualGroupDrawingShapeProps cNvGrpSpPrField;
        
        public CT_GvmlGroupShapeNonVisual()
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
        /// Gets or sets the CNvGrpSpPr value.
        /// </summary>
        public global::Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_NonVisualGroupDrawingShapeProps CNvGrpSpPr
        {
            get
            {
                return this.cNvGrpSpPrField;
            }
            set
            {
                this.cNvGrpSpPrField = value;
            }
        }
        
        /// <summary>
        /// Tests the group-specific id first, then the general one. A value that is not the
        /// expected type is stored as null through 'as', and an unknown id changes nothing.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            if ((propId == Elements.CNvGrpSpPr))
            {
                // A second call with the same id replaces this value.
                this.CNvGrpSpPr = value as CT_NonVisualGroupDrawingShapeProps;
            }
            else if ((propId == Elements.CNvPr))
            {
                this.CNvPr = value as CT_NonVisualDrawingProps;
            }
        }
        
        /// <summary>
        /// Gives the runtime type name, so a subclass shows its own name.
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
