namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	using System;
	using System.Collections.Generic;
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
    /// Complex Type: Grouping of Shapes In GVML
    /// </summary>
    internal class CT_GvmlGroupShape : ISupportSetProperty
    {
        
        private CT_GvmlGroupShapeNonVisual nvGrpSpPrField;
        
        private global::Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_GroupShapeProperties grpSpPrField;
        
        /// <summary>
        /// Items starts as null and is never created here. Callers must assign a list before adding
        /// to it. Its entries are untyped objects.
        /// </summary>
        private System.Collections.Generic.List<object> itemsField;
        
        private CT_OfficeArtExtensionList extLstField;
        
        public CT_GvmlGroupShape()
        {
        }
        
        /// <summary>
        /// Gets or sets the Non-Visual Properties of Group Shape value.
        /// </summary>
        public CT_GvmlGroupShapeNonVisual NvGrpSpPr
        {
            get
            {
                return this.nvGrpSpPrField;
            }
            set
            {
                this.nvGrpSpPrField = value;
            }
        }
        
        /// <summary>
        /// Gets or sets the Group Shape Properties value.
        /// </summary>
        public global::Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_GroupShapeProperties GrpSpPr
        {
            get
            {
                return this.grpSpPrField;
            }
            set
            {
                this.grpSpPrField = value;
            }
        }
        
        /// <summary>
        /// Gets or sets the Graphics Frame Identifier value.
        /// </summary>
        public System.Collections.Generic.List<object> Items
        {
            get
            {
                return this.itemsField;
            }
            set
            {
                this.itemsField = value;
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
        
        public override string ToString()
        {
            Type currentType = this.GetType();
            if ((currentType != null))
            {
                return currentType.Name;
            }
            return base.ToString();
        }

        /// <summary>
        /// This method is deliberately empty. Property ids routed to a group shape through
        /// ISupportSetProperty change none of its members, including Items.
        /// </summary>
        void ISupportSetProperty.SetProperty(ElementPropertyIds propId, object value)
        {
        }
    }
}
