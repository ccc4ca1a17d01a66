/*
 * Groups the optional parts of a differential format: font, number format, fill, alignment,
 * border, protection and an extension list. Each part is an independent reference that stays null
 * until SetProperty delivers the matching child object, so any subset may be present. The class
 * reads and writes no XML itself; it only collects the objects built for its children.
 */
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using RevealCore = Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
    internal class CT_Dxf : ISupportSetProperty
    {
        #region Constructor

		public CT_Dxf()
		{
		}
        #endregion Constructor

        #region Properties
        #region Public Properties

        /// <summary>
        /// Backing fields for the public properties; each starts null and changes only through its
        /// property or SetProperty.
        /// </summary>
        private CT_Font fontField;
        private CT_NumFmt numFmtField;
        private CT_Fill fillField;
        private CT_CellAlignment alignmentField;
        private CT_Border borderField;
        private CT_CellProtection protectionField;
        private CT_ExtensionList extLstField;

        public CT_Font Font
        {
            get { return this.fontField; }
            set { this.fontField = value; }
        }

        public CT_NumFmt NumFmt
        {
            get { return this.numFmtField; }
            set { this.numFmtField = value; }
        }

        public CT_Fill Fill
        {
            get { return this.fillField; }
            set { this.fillField = value; }
        }

        public CT_CellAlignment Alignment
        {
            get { return this.alignmentField; }
            set { this.alignmentField = value; }
        }

        public CT_Border Border
        {
            get { return this.borderField; }
            set { this.borderField = value; }
        }

        public CT_CellProtection Protection
        {
            get { return this.protectionField; }
            set { this.protectionField = value; }
        }

        public CT_ExtensionList ExtLst
        {
            get { return this.extLstField; }
            set { this.extLstField = value; }
        }

        #endregion Public Properties 

        #region Internal Properties 
        #endregion Internal Properties 
        #endregion Properties

        #region Methods
        #region Public Methods

        /// <summary>
        /// Routes each child object to the property named by propId, and a second delivery for the
        /// same id replaces the first. Ids not listed are ignored, and a value that is not of the
        /// expected type is stored as null because of the as casts.
        /// </summary>
        public void SetProperty(RevealCore.ElementPropertyIds propId, Object value)
        {
            switch (propId)
            {
                case RevealCore.ElementPropertyIds.Font:
                    this.Font = value as CT_Font;
                    break;
                case RevealCore.ElementPropertyIds.NumFmt:
                    this.NumFmt = value as CT_NumFmt;
                    break;
                case RevealCore.ElementPropertyIds.Fill:
                    this.Fill = value as CT_Fill;
                    break;
                case RevealCore.ElementPropertyIds.Alignment:
                    this.Alignment = value as CT_CellAlignment;
                    break;
                case RevealCore.ElementPropertyIds.Border:
                    this.Border = value as CT_Border;
                    break;
                case RevealCore.ElementPropertyIds.Protection:
                    this.Protection = value as CT_CellProtection;
                    break;
                case RevealCore.ElementPropertyIds.ExtLst:
                    this.ExtLst = value as CT_ExtensionList;
                    break;
            }
        }
        #endregion // Public Methods 

        #region Methodis

        public override string ToString()
        {
            // Uses the short type name rather than the namespace-qualified text that
            // object.ToString gives.
            Type type = this.GetType();
            return type != null ? type.Name : base.ToString();
        }

        #endregion
        #endregion
    }
}
