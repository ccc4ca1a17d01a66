using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    /// <summary>
    /// This element defines the package for the clipboard style sheet definition used
    /// for a copy / paste of shapes between documents.
    /// </summary>
    internal class CT_ClipboardStyleSheet : ISupportSetProperty
    {
        #region Member Variables

        private CT_BaseStyles themeElementsField;

        private CT_ColorMapping clrMapField;

        #endregion // Member Variables
        #region Constructor
        public CT_ClipboardStyleSheet()
        {
        }
        #endregion // Constructor
        #region Properties
        #region ThemeElements

        /// <summary>
        /// Gets/Sets CT_ClipboardStyleSheet.ThemeElements property
        /// </summary>
        public CT_BaseStyles ThemeElements
        {

            get
            {

                return this.themeElementsField;

            }

            set
            {

                this.themeElementsField = value;

            }

        }

        #endregion // ThemeElements

        #region ClrMap

        /// <summary>
        /// Gets/Sets CT_ClipboardStyleSheet.ClrMap property
        /// <para>
        /// This element defines a mapping between a list of predefined color names (bg1,
        /// tx1, bg2, tx2, etc.) and the colors endpoints of an element's color scheme definition
        /// in Color Scheme.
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
        /// ThemeElements and ClrMap are set independently; a later child with the same id replaces
        /// the earlier one.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.ClrMap:
                    this.ClrMap = value as CT_ColorMapping;
                    break;

                case ElementPropertyIds.ThemeElements_A_BaseStyles:
                    this.ThemeElements = value as CT_BaseStyles;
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
