using System;
using System.Collections.Generic;

using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
    /// <summary>
    /// Response for GeoChildEntities query.
    /// </summary>
    internal class CT_GeoChildEntitiesQueryResult:ISupportSetProperty
    {

        private CT_GeoChildEntitiesQuery geoChildEntitiesQueryField;

        public CT_GeoChildEntitiesQueryResult()
        {
            // Created eagerly so SetProperty can append entities in document order.
            this.GeoChildEntities = new List<CT_GeoHierarchyEntity>();
        }

        /// <summary>
        /// Gets the GeoChildEntities property.
        /// <para>Element qualified name cx:geoChildEntities</para>
        /// </summary>
        public List<CT_GeoHierarchyEntity> GeoChildEntities { get; private set; }


        /// <summary>
        /// Gets or sets the GeoChildEntitiesQuery property.
        /// <para>Element qualified name cx:geoChildEntitiesQuery</para>
        /// </summary>
        public CT_GeoChildEntitiesQuery GeoChildEntitiesQuery
        {
            get
            {
                return this.geoChildEntitiesQueryField;
            }
            set
            {
                this.geoChildEntitiesQueryField = value;
            }
        }

        #region Infragistics Code

        #region ISupportSetProperty Members
        /// <summary>
        /// An entity of the wrong type is appended as null; a repeated query element replaces the
        /// earlier one.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.geoChildEntity:
                    this.GeoChildEntities.Add(value as CT_GeoHierarchyEntity);
                    break;
                case ElementPropertyIds.geoChildEntitiesQuery:
                    this.GeoChildEntitiesQuery = value as CT_GeoChildEntitiesQuery;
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
