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
    /// Defines the CT_ChartEx element.
    /// </summary>
    internal class CT_ChartEx : ISupportSetProperty
    {
        #region constructors

        /// <summary>
        /// Initializes the CT_ChartEx class.
        /// </summary>
        public CT_ChartEx()
        {
            // Only the extension list is created up front. Title, plot area and legend stay null
            // until read.
            this.ExtLst = new List<CT_Extension>();
        }

        #endregion // constructors

        #region properties

        #region Title

        /// <summary>
        /// Stays null when the chart has no title child.
        /// </summary>
        private CT_ChartTitle titleField;

        /// <summary>
        /// Gets or sets the Title child element.
        /// </summary>
        public CT_ChartTitle Title
        {
            get
            {
                return this.titleField;
            }
            set
            {
                this.titleField = value;
            }
        }

        #endregion // Title

        #region PlotArea

        /// <summary>
        /// Stays null until a plot area child is read or assigned.
        /// </summary>
        private CT_PlotAreaEx plotAreaField;

        /// <summary>
        /// Gets or sets the PlotArea child element.
        /// </summary>
        public CT_PlotAreaEx PlotArea
        {
            get
            {
                return this.plotAreaField;
            }
            set
            {
                this.plotAreaField = value;
            }
        }

        #endregion // PlotArea

        #region Legend

        /// <summary>
        /// Stays null when the chart has no legend child.
        /// </summary>
        private CT_LegendEx legendField;

        /// <summary>
        /// Gets or sets the Legend child element.
        /// </summary>
        public CT_LegendEx Legend
        {
            get
            {
                return this.legendField;
            }
            set
            {
                this.legendField = value;
            }
        }

        #endregion // Legend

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
            // Routes the chart's top-level children. Unmatched IDs are ignored.
            switch (propId)
            {
                case ElementPropertyIds.ExtLst_List_CT_Extension:
                    // Extensions are appended in document order.
                    ExtLst.Add(value as CT_Extension);
                    break;
                case ElementPropertyIds.PlotArea_of_CT_ChartEx:
                    PlotArea = value as CT_PlotAreaEx;
                    break;
                case ElementPropertyIds.Legend_of_CT_ChartEx:
                    Legend = value as CT_LegendEx;
                    break;
                case ElementPropertyIds.Title_of_CT_ChartEx:
                    // A later title replaces an earlier one, and the same applies to the plot area
                    // and legend.
                    Title = value as CT_ChartTitle;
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
