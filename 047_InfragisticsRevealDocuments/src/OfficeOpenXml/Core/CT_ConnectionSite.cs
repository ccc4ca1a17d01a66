using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;


namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{
    /// <summary>
    /// Represents the CT_ConnectionSite element.
    /// </summary>
	internal class CT_ConnectionSite
    {
        /// <summary>
        /// Gets or sets the CT_AdjPoint2D child element value.
        /// </summary>
		public CT_AdjPoint2D Pos
        {
			get;
			set;
        }

		/// <summary>
		/// Gets or sets the ang attribute value.
		/// </summary>
		public ST_AdjAngle Ang
        {
			// An adjustable angle, which may be given as a literal or a guide reference.
			get;
			set;
        }
	}
}
