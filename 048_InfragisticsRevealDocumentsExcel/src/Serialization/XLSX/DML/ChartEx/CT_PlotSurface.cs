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
    /// Defines the CT_PlotSurface element.
    /// </summary>
    internal class CT_PlotSurface : ISupportSetProperty
    {
        #region constructors

        /// <summary>
        /// Initializes the CT_PlotSurface class.
        /// </summary>
        public CT_PlotSurface()
        {
            // The list is created up front so that SetProperty can append extension children as
            // they arrive during loading.
            this.ExtLst = new List<CT_Extension>();
        }

        #endregion // constructors

        #region properties

        /// <summary>
        /// Gets or sets the SpPr child element.
        /// </summary>
        public CT_ShapeProperties_DML SpPr { get; set; }

        /// <summary>
        /// Gets the ExtLst child element(s).
        /// </summary>
        public List<CT_Extension> ExtLst { get; private set; }

        #endregion // properties

        #region ISupportSetProperty methods

        /// <summary>
        /// Used during serialization to set properties on this instance
        /// </summary>
        /// <param name="propId"><see cref="ElementPropertyIds"/> value identifying the property to be set.</param>
        /// <param name="value">New value of the property.</param>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            // Child elements are routed by property ID. IDs this element does not own are ignored,
            // so unknown children do not stop loading.
            switch (propId)
            {
                case ElementPropertyIds.ExtLst_List_CT_Extension:
                    // Extension children can repeat, so each one is appended in document order
                    // rather than replacing earlier ones.
                    ExtLst.Add(value as CT_Extension);
                    break;
                case ElementPropertyIds.SpPr_CT_ShapeProperties:
                    // If SpPr appears more than once, the last one read wins.
                    SpPr = value as CT_ShapeProperties_DML;
                    break;
                default:
                    break;
            }
        }

        #endregion // ISupportSetProperty methods

        #region ToString

        /// <summary>
        /// Reports the runtime type name, so derived types show their own name when debugging.
        /// </summary>
        public override string ToString()
        {
            var type = this.GetType();
            return type != null ? type.Name : base.ToString();
        }

        #endregion // ToString
    }
}
