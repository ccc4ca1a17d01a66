/*
 * Holds a font collection, a font reference or both. SetProperty fills them, and HasProperty
 * reports the two ids it accepts.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class EG_ThemeableFontStyles
    {
        public CT_FontCollection Font { get; set; }
        public CT_FontReference FontRef { get; set; }

        /// <summary>
        /// A null or wrong-typed value stores null; unknown ids change nothing.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.Font:
                    this.Font = value as CT_FontCollection;
                    break;
                case ElementPropertyIds.FontRef:
                    this.FontRef = value as CT_FontReference;
                    break;
            }
        }

        /// <summary>
        /// True for Font and FontRef even when neither value is set.
        /// </summary>
        public bool HasProperty(ElementPropertyIds propId)
        {
            switch (propId)
            {
                case ElementPropertyIds.Font:
                case ElementPropertyIds.FontRef:
                    return true;
            }

            return false;
        }
    }
}
