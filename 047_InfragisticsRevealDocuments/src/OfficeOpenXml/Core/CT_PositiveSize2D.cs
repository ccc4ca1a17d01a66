using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;


namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{
    /// <summary>
    /// Represents the CT_PositiveSize2D element.
    /// </summary>
	internal class CT_PositiveSize2D
    {
        /// <summary>
        /// Gets or sets the cx attribute value.
        /// </summary>
        public ST_PositiveCoordinate CX
        {
			// ST_PositiveCoordinate is a separate type from the signed ST_Coordinate used for
			// offsets.
			get;
			set;
        }

		/// <summary>
		/// Gets or sets the cy attribute value.
		/// </summary>
		public ST_PositiveCoordinate CY
		{
			get;
			set;
		}
	}
}
