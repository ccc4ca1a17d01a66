namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    using System;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

    /// <summary>
    /// CT_EffectProperties
    /// </summary>
    internal class CT_EffectProperties : ISupportSetProperty
    {

        #region Member Variables

        /// <summary>
        /// Built on first access to Group, so the group is never null once it has been read.
        /// </summary>
        private EG_EffectProperties _group;

        #endregion
        //CT_EffectProperties

        #region Constructor
        /// <summary>
        /// Initializes a new instance of the <see cref="CT_EffectProperties"/> class.
        /// </summary>
        public CT_EffectProperties()
        {
        }
        #endregion //Constructor

        #region Properties

        #region Group
        /// <summary>
        /// Gets the Group instance
        /// </summary>
        public EG_EffectProperties Group
        {
            get 
            { 
                if (this._group == null)
                    this._group = new EG_EffectProperties();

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
            // The group decides which ids it owns; anything else is discarded here.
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
