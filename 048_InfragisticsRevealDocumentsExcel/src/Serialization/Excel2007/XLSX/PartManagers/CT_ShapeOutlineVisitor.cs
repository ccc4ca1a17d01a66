/*
 * Turns shape outline objects into DrawingML line properties when shapes are written to XLSX,
 * using a visitor that receives the document manager as its argument. A no-outline shape gets a
 * no-fill line. A solid outline gets a solid fill from its color and, when set, a width. Both
 * paths finish in a shared helper that copies the head and tail line ends.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
	/// <summary>
	/// Outline visitor for 2007 XLSX OM
	/// </summary>
	internal class CT_ShapeOutlineVisitor : IShapeOutlineVisitor<ObjectModelExcelDocumentManager, CT_LineProperties>
    {
        #region Static Fields

        /// <summary>
        /// The visitor keeps no per-call state, so this one shared instance can serve every
        /// outline.
        /// </summary>
        internal static readonly CT_ShapeOutlineVisitor Instance = new CT_ShapeOutlineVisitor();

        #endregion // Static Fields

        #region Methods

        /// <summary>
        /// Copies line-end settings onto the already built line properties, so it must run after
        /// the CT_LineProperties object exists; ends that are null leave HeadEnd or TailEnd unset.
        /// </summary>
        private static void PopulateLineEndProperties2007(ShapeOutline outline, CT_LineProperties lineProperties)
        {
            if (outline.HeadEndProperties != null)
                lineProperties.HeadEnd = (CT_LineEndProperties)outline.HeadEndProperties;
            if (outline.TailEndProperties != null)
                lineProperties.TailEnd = (CT_LineEndProperties)outline.TailEndProperties;
        }

        #endregion // Methods

        #region IShapeOutlineVisitor Members

        /// <summary>
        /// Visit a <see cref="ShapeOutlineNoOutline"/> instance
        /// </summary>
        public CT_LineProperties VisitNoOutline(ShapeOutlineNoOutline outline, ObjectModelExcelDocumentManager argument)
        {
            CT_LineProperties lineProperties = new CT_LineProperties()
            {
                Fill = new CT_NoFillProperties(),
            };

            // Line ends are copied even when there is no visible outline, so a no-outline shape
            // still keeps its head and tail settings.
            PopulateLineEndProperties2007(outline, lineProperties);

            return lineProperties;
        }

        /// <summary>
        /// Visit a <see cref="ShapeOutlineSolid"/> instance
        /// </summary>
        public CT_LineProperties VisitSolid(ShapeOutlineSolid outline, ObjectModelExcelDocumentManager argument)
        {
            CT_LineProperties lineProperties = new CT_LineProperties()
            {
                Fill = ObjectModelDrawingPartManager.CreateCT_SolidFillProperties(outline.ColorInfo),
            };

            // A width of zero leaves W unassigned rather than setting a zero-width line.
            if (outline.WidthInternal != 0)
                lineProperties.W = new ST_LineWidth((ST_Coordinate32Unqualified)outline.WidthInternal);

            PopulateLineEndProperties2007(outline, lineProperties);

            return lineProperties;
        }

		#endregion // IShapeOutlineVisitor Members
	}
}
