namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    using System;
    using System.Collections.Generic;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

    /// <summary>
    /// CT_GradientStopList
    /// </summary>
    internal class CT_GradientStopList : ISupportSetProperty
    {

        #region Member Variables

        /// <summary>
        /// Created empty by the constructor, and replaced when it is assigned directly or
        /// through the implicit conversion.
        /// </summary>
        private List<CT_GradientStop> gsField;

        #endregion
        //CT_GradientStopList

        #region Constructor
        /// <summary>
        /// Initializes a new instance of the <see cref="CT_GradientStopList"/> class.
        /// </summary>
        public CT_GradientStopList()
        {
            this.gsField = new List<CT_GradientStop>();
        }
        #endregion //Constructor

        #region Properties

        #region Gs
        /// <summary>
        /// Gets or sets the Gs value 
        /// </summary>
        public List<CT_GradientStop> Gs
        {
            get
            {
                return this.gsField;
            }
            set
            {
                this.gsField = value;
            }
        }
        #endregion //Gs
        #endregion //Properties

        #region Methods

        #region SetProperty
        /// <summary>
        /// Sets the value of the specified property
        /// </summary>
        /// <param name="propId">Property identifier</param>
        /// <param name="value">Property value</param>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.Gs:            // Gs_CT_GradientStop
                    // Throws NullReferenceException if Gs has been set to null. A value
                    // that is not a CT_GradientStop is added as a null entry, and document order
                    // of the stops is kept.
                    this.Gs.Add(value as CT_GradientStop);
                    break;
            }
        }
        #endregion //SetProperty
        #region ToString
        /// <summary>
        /// Returns the name of the type
        /// </summary>
        /// <returns>The name of the type</returns>
        public override string ToString()
        {
            Type t = this.GetType();
            return (t == null) ? base.ToString() : t.Name;
        }
        #endregion //ToString
        #endregion //Methods
        #region Implicit Conversions

        #region CT_GradientStopList -> List<CT_GradientStop>


        /// <summary>
        /// Converts a CT_GradientStopList to a list of gradient stops.
        /// </summary>
        /// <param name="instance">The CT_GradientStopList instance.</param>
        /// <returns>The list of gradient stops.</returns>
		public static implicit operator List<CT_GradientStop>(CT_GradientStopList instance)
        {
            // A null wrapper converts to a null list instead of throwing, so callers can convert
            // an unread element directly.
            return instance == null ? null : instance.Gs;
        }
		#endregion //CT_GradientStopList -> List<CT_GradientStop>

        #region List<CT_GradientStop> -> CT_GradientStopList

        /// <summary>
        /// Converts a list of gradient stops to a CT_GradientStopList.
        /// </summary>
        /// <param name="value">The list of gradient stops.</param>
        /// <returns>A CT_GradientStopList</returns>
        public static implicit operator CT_GradientStopList(List<CT_GradientStop> value)
        {
            // Wraps the given list without copying it, so later changes to either side affect
            // both.
            var g = new CT_GradientStopList();
            g.gsField = value;
            return g;
        }

		#endregion //List<CT_GradientStop> -> CT_GradientStopList

        #endregion //Implicit Conversions
    }
}
