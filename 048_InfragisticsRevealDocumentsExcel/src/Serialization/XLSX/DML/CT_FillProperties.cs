namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    using System;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

    /// <summary>
    /// CT_FillProperties
    /// </summary>
    internal class CT_FillProperties : ISupportSetProperty
    {

        #region Member Variables

        /// <summary>
        /// Created lazily by Group so that an element with no fill child still has an empty group.
        /// </summary>
        private EG_FillProperties _group;

        #endregion
        //CT_FillProperties

        #region Constructor
        /// <summary>
        /// Initializes a new instance of the <see cref="CT_FillProperties"/> class.
        /// </summary>
        public CT_FillProperties()
        {
        }
        #endregion //Constructor

        #region Properties

        #region Group
        /// <summary>
        /// Gets the Group instance
        /// </summary>
        public EG_FillProperties Group
        {
            // Reading Group always allocates, so it never returns null; checking the field itself
            // is the only way to tell whether a fill was set.
            get 
            { 
                if (this._group == null)
                    this._group = new EG_FillProperties();

                return this._group;
            }
        }
        #endregion //Group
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
            // Ids that the fill group does not recognise are dropped silently.
            if (this.Group.HasProperty(propId))
                this.Group.SetProperty(propId, value);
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
    }
}
