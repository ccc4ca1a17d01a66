/*
 * Pairs the general drawing properties of a connector with its connector-specific non-visual
 * properties. Each one is filled through SetProperty as the matching child element is read.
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
    /// Complex Type: Common Structure for Connector Non-Visual  Properties In GVML
    /// </summary>
    internal class CT_GvmlConnectorNonVisual : ISupportSetProperty
    {
        
        /// <summary>
        /// Null until a CNvPr child arrives. The general non-visual drawing data sits here, apart
        /// from the connector-only settings.
        /// </summary>
        private global::Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_NonVisualDrawingProps cNvPrField;
        
        /// <summary>
        /// Null until a CNvCxnSpPr child arrives.
        /// </summary>
        private global::Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_NonVisualConnectorProperties cNvCxnSpPrField;
        
        public CT_GvmlConnectorNonVisual()
        {
        }
        
        /// <summary>
        /// Gets or sets the CNvPr value.
        /// </summary>
        public global::Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_NonVisualDrawingProps CNvPr
        {
            // The accessors do no checks, so null is a valid state for both properties.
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
        /// Gets or sets the CNvCxnSpPr value.
        /// </summary>
        public global::Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_NonVisualConnectorProperties CNvCxnSpPr
        {
            get
            {
                return this.cNvCxnSpPrField;
            }
            set
            {
                this.cNvCxnSpPrField = value;
            }
        }
        
        /// <summary>
        /// Tests the connector id first and then the general one. A value that is not the expected
        /// type is stored as null, and any other id is ignored.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            if ((propId == Elements.CNvCxnSpPr))
            {
                // A later call with the same id overwrites this value.
                this.CNvCxnSpPr = value as CT_NonVisualConnectorProperties;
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
