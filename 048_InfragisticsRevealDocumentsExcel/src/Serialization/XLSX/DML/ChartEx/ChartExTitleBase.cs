#region Using directives

using System.Collections.Generic;
using Infragistics.Documents.Excel;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DML.ChartEx;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XLSX.ChartExPartManagers;

#endregion // Using directives

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
    /// <summary>
    /// Defines the base class for CT_ChartTitle and CT_LegendEx.
    /// </summary>
    internal class ChartExTitleBase
    {
        #region constructors

        /// <summary>
        /// Shared base for the title and legend. The extension list is created here so every
        /// derived type can append to it.
        /// </summary>
        public ChartExTitleBase()
        {
            this.ExtLst = new List<CT_Extension>();
        }

        #endregion // constructors

        #region properties

        #region Tx

        /// <summary>
        /// Gets or sets the Tx child element.
        /// </summary>
        public CT_Text Tx { get; set; }

        #endregion // Tx

        #region SpPr

        /// <summary>
        /// Gets or sets the SpPr child element.
        /// </summary>
        public CT_ShapeProperties_DML SpPr { get; set; }

        #endregion // SpPr

        #region TxPr

        /// <summary>
        /// Gets or sets the TxPr child element.
        /// </summary>
        public CT_TextBody_DML TxPr { get; set; }

        #endregion // TxPr

        #region ExtLst

        /// <summary>
        /// Gets the ExtLst child element(s).
        /// </summary>
        public List<CT_Extension> ExtLst { get; private set; }

        #endregion // ExtLst

        #endregion // properties

        #region SetPropertyCore

        /// <summary>
        /// Called from derived classes to set a child element value.
        /// </summary>
        /// <param name="propId">The ID of the property to be set.</param>
        /// <param name="value">The value of the property being set.</param>
        /// <returns>Whether the element was set by the current class.</returns>
        public bool SetPropertyCore(ElementPropertyIds propId, object value)
        {
            // Reports whether this base handled the ID, so a derived class can try its own IDs
            // when this returns false.
            var found = false;

            switch (propId)
            {
                // Text content of the title or legend. A later Tx replaces an earlier one.
                case ElementPropertyIds.Tx_of_ChartExTitleBase:
                    this.Tx = value as CT_Text;
                    found = true;
                    break;
                case ElementPropertyIds.SpPr_CT_ShapeProperties:
                    this.SpPr = value as CT_ShapeProperties_DML;
                    found = true;
                    break;
                // Text body properties, kept apart from the literal text in Tx.
                case ElementPropertyIds.TxPr_CT_TextBody:
                    this.TxPr = value as CT_TextBody_DML;
                    found = true;
                    break;
                case ElementPropertyIds.ExtLst_List_CT_Extension:
                    // Extension children accumulate rather than replace one another.
                    this.ExtLst.Add(value as CT_Extension);
                    found = true;
                    break;
            }

            // False means none of the four shared child IDs matched.
            return found;
        }
        #endregion // SetPropertyCore
    }
}
