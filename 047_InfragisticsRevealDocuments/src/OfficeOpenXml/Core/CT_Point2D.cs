#region Using directives
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

#endregion Using directives

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{						
    /// <summary>
    /// Represents the CT_Point2D element.
    /// </summary>
	internal class CT_Point2D
    {
        /// <summary>
        /// Gets or sets the x attribute value.
        /// </summary>
        public ST_Coordinate X
        {
			// ST_Coordinate accepts either raw EMUs or a universal measure with units.
			get;
			set;
        }

		/// <summary>
		/// Gets or sets the y attribute value.
		/// </summary>
		public ST_Coordinate Y
		{
			get;
			set;
		}
    }
}
