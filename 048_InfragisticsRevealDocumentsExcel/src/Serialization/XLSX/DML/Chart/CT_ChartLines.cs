using System;

using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	/// <summary>
	/// CT_ChartLines
	/// </summary>
	internal class CT_ChartLines : ISupportSetProperty
    {
        #region Properties

        private CT_ShapeProperties_DML spPrField;
        /// <summary>
        /// Gets or sets the sp pr.
        /// </summary>
        /// <value>The sp pr.</value>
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

        #endregion


        #region ISupportSetProperty Members
#pragma warning disable 1591
		/// <summary>
		/// Only the spPr id is handled and any other id is ignored. A value that is not a
		/// CT_ShapeProperties_DML becomes null through the "as" cast, so it clears SpPr rather than
		/// throwing.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.spPr:
                    this.SpPr = value as CT_ShapeProperties_DML;
                    break;
            }
        }
#pragma warning restore 1591

		#endregion


		/// <summary>
		/// Returns the runtime type's simple name, so a derived class reports its own name.
		/// </summary>
		public override string ToString()
		{
			Type toHelp = this.GetType();
			return toHelp == null ? base.ToString() : toHelp.Name;
		}

	}
}
