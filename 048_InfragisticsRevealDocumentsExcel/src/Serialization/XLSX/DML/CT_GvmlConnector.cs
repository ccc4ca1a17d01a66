/*
 * Holds a connector as four optional child parts: non-visual properties, shape properties, style
 * and an extension list. A reader fills it by calling SetProperty once for each parsed child,
 * passing that child's element id. The results are then read through the plain properties, and any
 * part that never arrived stays null. Nothing here checks which children came or in what order.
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
    /// Complex Type for Structure of Non-Shape Connector In GVML
    /// </summary>
    internal class CT_GvmlConnector : ISupportSetProperty
    {
        
        /// <summary>
        /// Null until an NvCxnSpPr child is passed to SetProperty or the setter is called directly.
        /// </summary>
        private CT_GvmlConnectorNonVisual nvCxnSpPrField;
        
        private CT_ShapeProperties_DML spPrField;
        
        private global::Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_ShapeStyle styleField;
        
        /// <summary>
        /// Stays null unless an ExtLst child is supplied. Code that reads it must allow for null.
        /// </summary>
        private CT_OfficeArtExtensionList extLstField;
        
        public CT_GvmlConnector()
        {
        }
        
        /// <summary>
        /// Gets or sets the NonVisual Properties of Connector value.
        /// </summary>
        public CT_GvmlConnectorNonVisual NvCxnSpPr
        {
            // Plain getters and setters with no checks, so callers may assign null or replace a
            // child at any time.
            get
            {
                return this.nvCxnSpPrField;
            }
            set
            {
                this.nvCxnSpPrField = value;
            }
        }
        
        /// <summary>
        /// Gets or sets the Attributes of Connector value.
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
        /// Sends each known element id to its own field. An id that matches no branch is ignored
        /// without error.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            // Each branch casts with 'as', so a value of the wrong type is stored as null and
            // overwrites any earlier child rather than throwing.
            if ((propId == Elements.NvCxnSpPr))
            {
                // Calling again with the same id replaces the earlier child. Only the last value
                // is kept.
                this.NvCxnSpPr = value as CT_GvmlConnectorNonVisual;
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
        /// Gives the runtime type name, so logs and debug views show the concrete class.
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
