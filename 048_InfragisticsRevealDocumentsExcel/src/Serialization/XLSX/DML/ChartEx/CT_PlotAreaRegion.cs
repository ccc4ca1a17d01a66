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
    /// Defines the CT_PlotAreaRegion element.
    /// </summary>
    internal class CT_PlotAreaRegion : ISupportSetProperty
    {
        #region constructors

        /// <summary>
        /// Initializes the CT_PlotAreaRegion class.
        /// </summary>
        public CT_PlotAreaRegion()
        {
            // Both child lists are created here, so loading can append to them without checking
            // for null first.
            this.Series = new List<CT_Series>();
            this.ExtLst = new List<CT_Extension>();
        }

        #endregion // constructors

        #region properties

        /// <summary>
        /// Gets or sets the PlotSurface child element.
        /// </summary>
        public CT_PlotSurface PlotSurface { get; set; }

        /// <summary>
        /// Gets the Series child element(s).
        /// </summary>
        public List<CT_Series> Series { get; private set; }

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
            // Only the plot surface, series and extension children are handled. Other IDs fall
            // through and are dropped.
            switch (propId)
            {
                case ElementPropertyIds.ExtLst_List_CT_Extension:
                    ExtLst.Add(value as CT_Extension);
                    break;
                case ElementPropertyIds.PlotSurface_of_CT_PlotAreaRegion:
                    // A single plot surface is kept, and a later one replaces an earlier one.
                    PlotSurface = value as CT_PlotSurface;
                    break;
                case ElementPropertyIds.Series_List_of_CT_PlotAreaRegion_CT_Series:
                    // Series are appended in document order. Their position in the list is their
                    // order in the file.
                    Series.Add(value as CT_Series);
                    break;
                default:
                    break;
            }
        }

        #endregion // ISupportSetProperty methods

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
