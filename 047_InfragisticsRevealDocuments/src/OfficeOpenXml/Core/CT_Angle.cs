using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;


namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{
    /// <summary>
    /// Represents the CT_Angle element.
    /// </summary>
	internal class CT_Angle
	{
        /// <summary>
        /// Gets or sets the value attribute value.
        /// </summary>
		public ST_Angle Value
        {
			// The angle is stored in its own ST_Angle type instead of as a raw number.
			get;
			set;
        }

	}
}
