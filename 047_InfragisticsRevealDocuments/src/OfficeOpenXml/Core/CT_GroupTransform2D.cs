using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;


namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{
    /// <summary>
    /// Represents the CT_GroupTransform2D element.
    /// </summary>
	internal class CT_GroupTransform2D : CT_Transform2D
    {
        /// <summary>
        /// Gets or sets the CT_PositiveSize2D child element value.
        /// </summary>
        public CT_PositiveSize2D ChildExtents
        {
			// The child extents and child offset set up the coordinate space used by the group's
			// children.
			get;
			set;
        }

		/// <summary>
		/// Gets or sets the CT_Point2D child element value.
		/// </summary>
		public CT_Point2D ChildOffset
		{
			get;
			set;
		}
	}
}
