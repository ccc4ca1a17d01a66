namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    using System;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

    /// <summary>
    /// (Alpha Modulate Effect) This element specifies a modulate alpha effect where the opacity of the specified color is a calculated as a percent of the current opacity of the color.  For example, if the original opacity of the color was 50% and the container is 20% opaque, the resulting color is 10% opaque.
    /// </summary>
    internal class CT_AlphaModulateEffect : ISupportSetProperty
    {

        #region Member Variables

        /// <summary>
        /// Holds the one container child; it stays null until SetProperty receives a
        /// CT_EffectContainer for the Cont id.
        /// </summary>
        private CT_EffectContainer contField;

        #endregion
        //CT_AlphaModulateEffect

        #region Constructor
        /// <summary>
        /// Initializes a new instance of the <see cref="CT_AlphaModulateEffect"/> class.
        /// </summary>
        public CT_AlphaModulateEffect()
        {
        }
        #endregion //Constructor

        #region Properties

        #region Cont
        /// <summary>
        /// Gets or sets the container
        /// </summary>
        public CT_EffectContainer Cont
        {
            get
            {
                return this.contField;
            }
            set
            {
                this.contField = value;
            }
        }
        #endregion //Cont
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
            // Property ids other than Cont are ignored silently, so unknown children leave this
            // object unchanged.
            switch (propId)
            {
                case ElementPropertyIds.Cont:          // Cont_CT_EffectContainer
                    // The "as" cast turns a value of any other type into null, so a mismatched
                    // value clears the container instead of throwing.
                    this.Cont = value as CT_EffectContainer;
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
            // GetType never returns null on a live instance, so this always yields the short type
            // name.
            return (t == null) ? base.ToString() : t.Name;
        }
        #endregion //ToString
        #endregion //Methods
    }
}
