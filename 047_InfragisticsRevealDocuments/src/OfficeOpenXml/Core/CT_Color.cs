using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;


namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{
    /// <summary>
    /// Represents the CT_Color element.
    /// </summary>
	internal class CT_Color
    {
        /// <summary>
        /// Gets or sets the EG_ColorChoice child element value.
        /// </summary>
        public EG_ColorChoice Value
        {
			// Holds exactly one colour choice.
			get;
			set;
        }
	}
}
