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
    /// Defines the CT_GeoDataEntityQueryResults element.
    /// </summary>
    internal class CT_GeoDataEntityQueryResults : ISupportSetProperty
    {
        #region constructors

        /// <summary>
        /// The result list is not created here; it is created when the first result is set.
        /// </summary>
        public CT_GeoDataEntityQueryResults()
        {
        }

        #endregion // constructors

        #region properties

        #region GeoDataEntityQueryResult

        private List<CT_GeoDataEntityQueryResult> geoDataEntityQueryResultField;

        /// <summary>
        /// Gets or sets the GeoDataEntityQueryResult child element(s).
        /// </summary>
        public List<CT_GeoDataEntityQueryResult> GeoDataEntityQueryResult
        {
            get
            {
                return this.geoDataEntityQueryResultField;
            }
            set
            {
                this.geoDataEntityQueryResultField = value;
            }
        }

        #endregion // GeoDataEntityQueryResult

        #endregion // properties

        #region SetProperty

        /// <summary>
        /// Used during serialization to set properties on this instance
        /// </summary>
        /// <param name="propId"><see cref="ElementPropertyIds"/> value identifying the property to be set.</param>
        /// <param name="value">New value of the property.</param>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            // Only entity result children are accepted. Other IDs are ignored.
            switch (propId)
            {
                case ElementPropertyIds.GeoDataEntityQueryResult_List_of_CT_GeoDataEntityQueryResults_CT_GeoDataEntityQueryResult:
                    // Results are kept in the order they appear in the file.
                    if (this.GeoDataEntityQueryResult == null)
                        this.GeoDataEntityQueryResult = new List<CT_GeoDataEntityQueryResult>();
                    this.GeoDataEntityQueryResult.Add(value as CT_GeoDataEntityQueryResult);
                    break;
                default:
                    break;
            }
        }

        #endregion // SetProperty

        #region ToString

        /// <summary>
        /// Returns the runtime type name for debugging output.
        /// </summary>
        public override string ToString()
        {
            var type = this.GetType();
            return type != null ? type.Name : base.ToString();
        }

        #endregion // ToString
    }
}
