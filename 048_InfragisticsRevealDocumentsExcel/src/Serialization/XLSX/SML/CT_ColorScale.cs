using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
    /// <summary>
    /// Holds a color-scale rule: the threshold values in Cfvo and the colors in Color, paired by
    /// position.
    /// </summary>
    class CT_ColorScale : ISupportSetProperty
    {
        #region Constructors

        public CT_ColorScale()
        {
            // Both lists are created up front because SetProperty appends to them and callers
            // never replace them.
            this.Cfvo = new List<CT_Cfvo>();
            this.Color = new List<ColorInfo>();
        }

        #endregion Constructors

        #region Public Properties

        /// <summary>
        /// Returns a collection of Conditional Format Value Object.
        /// Must have exactly 2 or 3 Cfvo objects.
        /// </summary>
        public List<CT_Cfvo> Cfvo
        {
            get;
            private set;
        }

        /// <summary>
        /// Returns a collection of Color objects.
        /// Must have exactly 2 or 3 Color objects.
        /// </summary>
        public List<ColorInfo> Color
        {
            get;
            private set;
        }

        #endregion Public Properties

        #region ISupportSetProperty Members

        /// <summary>
        /// Properties not required for the generated code
        /// </summary>
        /// <param name="propId"></param>
        /// <param name="value"></param>
        public void SetProperty( Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, Object value )
        {
            switch (propId)
            {
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Cfvo:
                    // Entries are appended in document order, and that order pairs each threshold
                    // with its color. The 2-or-3 count is not checked, and a value of the wrong
                    // type adds a null entry.
                    this.Cfvo.Add( value as CT_Cfvo );
                    break;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Color:
                    this.Color.Add( value as ColorInfo );
                    break;
            }
        }

        #endregion ISupportSetProperty Members
        #region ToString



        /// <summary>
        /// Returns a String that represents the current Object.
        /// </summary>
        /// <returns></returns>
        public override String ToString()
        {
            Type type = GetType();
            if (type != null)
            {
                return type.Name;
            }
            else
            {
                return base.ToString();
            }
        }
        #endregion ToString
    }
}
