using System;

using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
    /// <summary>
    /// Data to describe the query and the result.
    /// </summary>
    internal class CT_GeoDataPointToEntityQueryResult:ISupportSetProperty
    {
        private CT_GeoDataPointQuery geoDataPointQueryField;

        private CT_GeoDataPointToEntityQuery geoDataPointToEntityQueryField;

        /// <summary>
        /// No collections need creating, so both queries stay null until SetProperty supplies them.
        /// </summary>
        public CT_GeoDataPointToEntityQueryResult()
        {
        }

        /// <summary>
        /// Gets or sets the GeoDataPointQuery property.
        /// <para>Element qualified name cx:geoDataPointQuery</para>
        /// </summary>
        public CT_GeoDataPointQuery GeoDataPointQuery
        {
            get
            {
                return this.geoDataPointQueryField;
            }
            set
            {
                this.geoDataPointQueryField = value;
            }
        }

        /// <summary>
        /// Gets or sets the GeoDataPointToEntityQuery property.
        /// <para>Element qualified name cx:geoDataPointToEntityQuery</para>
        /// </summary>
        public CT_GeoDataPointToEntityQuery GeoDataPointToEntityQuery
        {
            get
            {
                return this.geoDataPointToEntityQueryField;
            }
            set
            {
                this.geoDataPointToEntityQueryField = value;
            }
        }

        #region Infragistics Code

        #region ISupportSetProperty Members
        /// <summary>
        /// A value of the wrong type leaves the matching property null; unknown ids are ignored and
        /// a repeated element replaces the earlier value.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.geoDataPointQuery:
                    this.GeoDataPointQuery = value as CT_GeoDataPointQuery;
                    break;
                case ElementPropertyIds.geoDataPointToEntityQuery:
                    this.GeoDataPointToEntityQuery = value as CT_GeoDataPointToEntityQuery;
                    break;
            }
        }
        #endregion ISupportSetProperty Members

        #region ToString
        /// <summary>
        /// Returns a string that represents the current object.
        /// </summary>
        /// <returns>
        /// A string that represents the current object.
        /// </returns>
        public override string ToString()
        {
            Type type = this.GetType();
            return type != null ? type.Name : base.ToString();
        }
        #endregion // ToString

        #endregion Infragistics Code
    }
}
