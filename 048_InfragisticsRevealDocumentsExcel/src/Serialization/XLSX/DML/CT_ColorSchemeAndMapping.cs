using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    /// <summary>
    /// This element specifies the existence of an extra color scheme in the document
    /// defaults.
    /// </summary>
    internal class CT_ColorSchemeAndMapping : ISupportSetProperty
    {
        #region Member Variables

        private CT_ColorScheme clrSchemeField;

        private CT_ColorMapping clrMapField;

        #endregion // Member Variables
        #region Constructor
        public CT_ColorSchemeAndMapping()
        {
        }
        #endregion // Constructor
        #region Properties
        #region ClrScheme

        /// <summary>
        /// Gets/Sets CT_ColorSchemeAndMapping.ClrScheme property
        /// </summary>
        public CT_ColorScheme ClrScheme
        {

            get
            {

                return this.clrSchemeField;

            }

            set
            {

                this.clrSchemeField = value;

            }

        }
        #endregion // ClrScheme
        #region ClrMap

        /// <summary>
        /// Gets/Sets CT_ColorSchemeAndMapping.ClrMap property
        /// <para>
        /// This element defines a mapping between a list of predefined color names (bg1,
        /// tx1, bg2, tx2, etc.) and the colors endpoints of an element's color scheme
        /// definition in Color Scheme.
        /// </para>
        /// </summary>
        public CT_ColorMapping ClrMap
        {

            get
            {

                return this.clrMapField;

            }

            set
            {

                this.clrMapField = value;

            }

        }
        #endregion // ClrMap
        #endregion // Properties
        #region ISupportSetProperty Members

        /// <summary>
        /// Values of the wrong type become null through "as", and property ids this class does not
        /// know are ignored.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.ClrMap:
                    // A non-mapping value clears ClrMap instead of throwing.
                    this.ClrMap = value as CT_ColorMapping;
                    break;
                case ElementPropertyIds.ClrScheme:
                    this.ClrScheme = value as CT_ColorScheme;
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
