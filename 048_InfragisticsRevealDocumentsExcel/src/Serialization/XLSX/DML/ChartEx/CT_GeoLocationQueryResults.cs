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
    /// Defines the CT_GeoLocationQueryResults element.
    /// </summary>
    internal class CT_GeoLocationQueryResults : ISupportSetProperty
    {
        #region constructors

        /// <summary>
        /// The result list is created here so that results can be added.
        /// </summary>
        public CT_GeoLocationQueryResults()
        {
            this.geoLocationQueryResultField = new List<CT_GeoLocationQueryResult>();
        }

        #endregion // constructors

        #region properties

        #region GeoLocationQueryResult

        private List<CT_GeoLocationQueryResult> geoLocationQueryResultField;

        /// <summary>
        /// Gets or sets the GeoLocationQueryResult child element(s).
        /// </summary>
        public List<CT_GeoLocationQueryResult> GeoLocationQueryResult
        {
            get
            {
                return this.geoLocationQueryResultField;
            }
            set
            {
                this.geoLocationQueryResultField = value;
            }
        }

        #endregion // GeoLocationQueryResult

        #endregion // properties

        #region SetProperty

        /// <summary>
        /// Used during serialization to set properties on this instance
        /// </summary>
        /// <param name="propId"><see cref="ElementPropertyIds"/> value identifying the property to be set.</param>
        /// <param name="value">New value of the property.</param>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            // Only result children are accepted. Other IDs are ignored.
            switch (propId)
            {
                case ElementPropertyIds.GeoLocationQueryResult_List_of_CT_GeoLocationQueryResults_CT_GeoLocationQueryResult:
                    // Results are kept in the order they appear in the file.
                    this.GeoLocationQueryResult.Add(value as CT_GeoLocationQueryResult);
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
