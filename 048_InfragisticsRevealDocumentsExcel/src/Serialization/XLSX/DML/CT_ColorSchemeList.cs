using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    /// <summary>
    /// This element contains a list of multiple color schemes for the document an are
    /// available for the presentation if needed.
    /// </summary>
    internal class CT_ColorSchemeList : ISupportSetProperty
    {
        #region Member Variables

        /// <summary>
        /// Has no initializer and the constructor does not create it.
        /// </summary>
        private System.Collections.Generic.List<CT_ColorSchemeAndMapping> extraClrSchemeField;

        #endregion // Member Variables
        #region Constructor
        public CT_ColorSchemeList()
        {
        }
        #endregion // Constructor
        #region Properties
        #region ExtraClrScheme

        /// <summary>
        /// Gets/Sets CT_ColorSchemeList.ExtraClrScheme property
        /// </summary>
        public System.Collections.Generic.List<CT_ColorSchemeAndMapping> ExtraClrScheme
        {

            get
            {

                return this.extraClrSchemeField;

            }

            set
            {

                this.extraClrSchemeField = value;

            }

        }

        #endregion // ExtraClrScheme

        #endregion // Properties

        #region ISupportSetProperty Members

        /// <summary>
        /// Adds instead of replacing, so repeated children collect in document order. The list must
        /// be assigned before this runs or Add throws on null.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.ExtraClrScheme:
                    // A wrong-typed value adds a null entry rather than being skipped.
                    this.ExtraClrScheme.Add(value as CT_ColorSchemeAndMapping);
                    break;
            }
        }

        #endregion //ISupportSetProperty Members
        #region ToString Method
        /// <summary>
        /// Returns the name of this Type
        /// </summary>
        /// <returns>The name of this Type.</returns>
        public override string ToString()
        {
            Type itemType = this.GetType();

            if (itemType != null)
                return itemType.Name;
            else
                return base.ToString();
        }
        #endregion ToString Method
    }
}
