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
    /// Defines the CT_GeoPolygons element.
    /// </summary>
    internal class CT_GeoPolygons : ISupportSetProperty
    {
        /// <summary>
        /// Creates an empty polygon list.
        /// </summary>
        public CT_GeoPolygons()
        {
            this.geoPolygonField = new List<CT_GeoPolygon>();
        }

        #region properties

        #region GeoPolygon

        private List<CT_GeoPolygon> geoPolygonField;

        /// <summary>
        /// Gets or sets the GeoPolygon child element(s).
        /// </summary>
        public List<CT_GeoPolygon> GeoPolygon
        {
            get
            {
                return this.geoPolygonField;
            }
            set
            {
                this.geoPolygonField = value;
            }
        }

        #endregion // GeoPolygon

        #endregion // properties

        #region SetProperty

        /// <summary>
        /// Used during serialization to set properties on this instance
        /// </summary>
        /// <param name="propId"><see cref="ElementPropertyIds"/> value identifying the property to be set.</param>
        /// <param name="value">New value of the property.</param>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            // Only polygon children are accepted. Other IDs are ignored.
            switch (propId)
            {
                case ElementPropertyIds.GeoPolygon_List_of_CT_GeoPolygons_CT_GeoPolygon:
                    // Polygons are kept in file order.
                    this.GeoPolygon.Add(value as CT_GeoPolygon);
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
