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
    /// Complex Type for Structure of Text-Only Shape Portion of Graphical User Interface In GVML
    /// </summary>
    internal class CT_GvmlTextShape : ISupportSetProperty
    {
        
        /// <summary>
        /// TxBody, Item and ExtLst are assigned only through their setters. The explicit
        /// SetProperty below ignores every id.
        /// </summary>
        private CT_TextBody_DML txBodyField;
        
        /// <summary>
        /// Item is typed as object, so any value is accepted here and no type check is made.
        /// </summary>
        private object itemField;
        
        private CT_OfficeArtExtensionList extLstField;
        
        public CT_GvmlTextShape()
        {
        }
        
        /// <summary>
        /// Gets or sets the TxBody value.
        /// </summary>
        public CT_TextBody_DML TxBody
        {
            get
            {
                return this.txBodyField;
            }
            set
            {
                this.txBodyField = value;
            }
        }
        
        /// <summary>
        /// Gets or sets the Graphics Frame Identifier value.
        /// </summary>
        public object Item
        {
            get
            {
                return this.itemField;
            }
            set
            {
                this.itemField = value;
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
        /// This method is deliberately empty. Property ids routed to a text shape through
        /// ISupportSetProperty leave it unchanged.
        /// </summary>
        void ISupportSetProperty.SetProperty(ElementPropertyIds propId, object value)
        {
        }
    }
}
