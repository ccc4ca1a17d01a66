using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    /// <summary>
    /// This element specifies a DrawingML table.
    /// </summary>
    internal class CT_Table : ISupportSetProperty
    {
        #region Member Variables

        private CT_TableProperties tblPrField;

        /// <summary>
        /// Lists are not created by the constructor, so callers must assign them before adding
        /// columns or rows.
        /// </summary>
        private System.Collections.Generic.List<CT_TableCol> tblGridField;

        private System.Collections.Generic.List<CT_TableRow> trField;

        #endregion // Member Variables
        #region Constructor
        public CT_Table()
        {
        }
        #endregion // Constructor
        #region Properties
        #region TblPr

        /// <summary>
        /// Gets/Sets CT_Table.TblPr property
        /// <para>
        /// This element specifies the tblPr contents.
        /// </para>
        /// </summary>
        public CT_TableProperties TblPr
        {

            get
            {

                return this.tblPrField;

            }

            set
            {

                this.tblPrField = value;

            }

        }

        #endregion // TblPr

        #region TblGrid

        /// <summary>
        /// Gets/Sets CT_Table.TblGrid property
        /// <para>
        /// This element specifies the grid columns.
        /// </para>
        /// </summary>
        public System.Collections.Generic.List<CT_TableCol> TblGrid
        {

            get
            {

                return this.tblGridField;

            }

            set
            {

                this.tblGridField = value;

            }

        }

        #endregion // TblGrid

        #region Tr

        /// <summary>
        /// Gets/Sets CT_Table.Tr property
        /// <para>
        /// Each row of the table is expressed through the DrawingML framework.
        /// </para>
        /// </summary>
        public System.Collections.Generic.List<CT_TableRow> Tr
        {

            get
            {

                return this.trField;

            }

            set
            {

                this.trField = value;

            }

        }

        #endregion // Tr

        #endregion // Properties

        #region ToString Method
        /// <summary>
        /// Returns the name of this Type
        /// </summary>
        /// <returns>The name of this Type.</returns>
        public override string ToString()
        {
            Type itemType = this.GetType();

            if (itemType != null)
                return itemType.Name;
            else
                return base.ToString();
        }
        #endregion ToString Method
        #region ISupportSetProperty Members

        /// <summary>
        /// Child elements routed here are dropped, so TblPr, TblGrid and Tr are filled only by
        /// direct assignment.
        /// </summary>
        void ISupportSetProperty.SetProperty(ElementPropertyIds propId, object value)
        {
        }

        #endregion //ISupportSetProperty Members
    }
}
