using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;


namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{
	/// <summary>
    /// Represents the CT_TextBodyPropertiesBase element.
    /// </summary>
	internal class CT_TextBodyPropertiesBase
    {
        /// <summary>
        /// Gets or sets the rtlCol attribute value.
        /// </summary>
		public bool? ColumnsRightToLeft
        {
			// Null means the attribute was not specified.
			get;
			set;
        }
	}
}
