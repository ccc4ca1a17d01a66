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
    /// Defines the CT_PlotAreaEx element.
    /// </summary>
    internal class CT_PlotAreaEx : ISupportSetProperty
    {
        #region constructors

        /// <summary>
        /// Initializes the CT_PlotAreaEx class.
        /// </summary>
        public CT_PlotAreaEx()
        {
            // The axes list is created at construction, so axis children can be appended while the
            // file loads.
            this.Axes = new List<CT_Axis>();
        }

        #endregion // constructors

        #region properties

        #region PlotAreaRegion

        /// <summary>
        /// Backing field for PlotAreaRegion. It stays null until a region child is read or
        /// assigned.
        /// </summary>
        private CT_PlotAreaRegion plotAreaRegionField;

        /// <summary>
        /// Gets or sets the PlotAreaRegion child element.
        /// </summary>
        public CT_PlotAreaRegion PlotAreaRegion
        {
            get
            {
                return this.plotAreaRegionField;
            }
            set
            {
                this.plotAreaRegionField = value;
            }
        }

        #endregion // PlotAreaRegion

        /// <summary>
        /// Gets the Axes collection child element.
        /// </summary>
        public List<CT_Axis> Axes { get; private set; }

        /// <summary>
        /// Gets or sets the SpPr child element.
        /// </summary>
        public CT_ShapeProperties_DML SpPr { get; set; }

        /// <summary>
        /// Gets or sets the ExtLst child element(s).
        /// </summary>
        public List<CT_Extension> ExtLst { get; set; }

        #endregion // properties

        #region ISupportSetProperty methods

        /// <summary>
        /// Used during serialization to set properties on this instance
        /// </summary>
        /// <param name="propId"><see cref="ElementPropertyIds"/> value identifying the property to be set.</param>
        /// <param name="value">New value of the property.</param>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            // Dispatches child elements by property ID. Unmatched IDs are ignored.
            switch (propId)
            {
                case ElementPropertyIds.PlotAreaRegion_of_CT_PlotAreaEx:
                    // Only one region is kept, and the last region read replaces any earlier one.
                    PlotAreaRegion = value as CT_PlotAreaRegion;
                    break;
                case ElementPropertyIds.Axis_List_of_CT_PlotAreaEx_CT_Axis:
                    // Axes can repeat and are kept in the order they appear in the file.
                    Axes.Add(value as CT_Axis);
                    break;
                case ElementPropertyIds.SpPr_CT_ShapeProperties:
                    // Shape properties for the whole plot area, separate from the plot surface's
                    // own SpPr.
                    SpPr = value as CT_ShapeProperties_DML;
                    break;
                case ElementPropertyIds.ExtLst_List_CT_Extension:
                    if (ExtLst == null)
                        ExtLst = new List<CT_Extension>();
                    ExtLst.Add(value as CT_Extension);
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
