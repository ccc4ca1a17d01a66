/*
 * Gives a fallback implementation of the shape visitor interface in which every visit method
 * forwards up a chain until it reaches DefaultVisit, which returns default(TResult). Shapes that
 * carry text go through VisitWorksheetShapeWithText, the rest go straight to VisitWorksheetShape,
 * and both paths end in VisitWorksheetShape. A subclass overrides only the levels it cares about:
 * overriding VisitWorksheetShapeWithText catches every text-bearing shape at once, while
 * overriding DefaultVisit catches everything not handled earlier. The class keeps no state, and
 * the argument is passed along unchanged.
 */
namespace Infragistics.Reveal.Documents.Excel
{
    internal class WorksheetShapeVisitor<TArg, TResult> :
        Infragistics.Reveal.Documents.Excel.IWorksheetShapeVisitor<TArg, TResult>
    {
        #region IWorksheetShapeVisitor<TArg,TResult> Members

        /// <summary>
        /// Text-bearing predefined shapes like this one route through VisitWorksheetShapeWithText,
        /// so an override there covers them unless the specific method is overridden too.
        /// </summary>
        public virtual TResult VisitDiamondShape(PredefinedShapes.DiamondShape value, TArg argument)
        { return this.VisitWorksheetShapeWithText(value, argument); }

        public virtual TResult VisitEllipseShape(PredefinedShapes.EllipseShape value, TArg argument)
        { return this.VisitWorksheetShapeWithText(value, argument); }

        public virtual TResult VisitHeartShape(PredefinedShapes.HeartShape value, TArg argument)
        { return this.VisitWorksheetShapeWithText(value, argument); }

        public virtual TResult VisitIrregularSeal1Shape(PredefinedShapes.IrregularSeal1Shape value, TArg argument)
        { return this.VisitWorksheetShapeWithText(value, argument); }

        public virtual TResult VisitIrregularSeal2Shape(PredefinedShapes.IrregularSeal2Shape value, TArg argument)
        { return this.VisitWorksheetShapeWithText(value, argument); }

        public virtual TResult VisitLightningBoltShape(PredefinedShapes.LightningBoltShape value, TArg argument)
        { return this.VisitWorksheetShapeWithText(value, argument); }

        /// <summary>
        /// Lines skip the text level and go straight to VisitWorksheetShape, so an override of
        /// VisitWorksheetShapeWithText never sees them.
        /// </summary>
        public virtual TResult VisitLineShape(PredefinedShapes.LineShape value, TArg argument)
        { return this.VisitWorksheetShape(value, argument); }

        public virtual TResult VisitPentagonShape(PredefinedShapes.PentagonShape value, TArg argument)
        { return this.VisitWorksheetShapeWithText(value, argument); }

        public virtual TResult VisitRectangleShape(PredefinedShapes.RectangleShape value, TArg argument)
        { return this.VisitWorksheetShapeWithText(value, argument); }

        public virtual TResult VisitRightTriangleShape(PredefinedShapes.RightTriangleShape value, TArg argument)
        { return this.VisitWorksheetShapeWithText(value, argument); }

        public virtual TResult VisitStraightConnector1Shape(PredefinedShapes.StraightConnector1Shape value, TArg argument)
        { return this.VisitWorksheetShape(value, argument); }

        /// <summary>
        /// Unknown shapes are routed as text-bearing shapes, the same as most predefined ones
        /// above.
        /// </summary>
        public virtual TResult VisitUnknownShape(UnknownShape value, TArg argument)
        { return this.VisitWorksheetShapeWithText(value, argument); }

        public virtual TResult VisitWorksheetCellComment(WorksheetCellComment value, TArg argument)
        { return this.VisitWorksheetShape(value, argument); }

        public virtual TResult VisitWorksheetChart(WorksheetChart value, TArg argument)
        { return this.VisitWorksheetShape(value, argument); }

        public virtual TResult VisitWorksheetImage(WorksheetImage value, TArg argument)
        { return this.VisitWorksheetShape(value, argument); }

        /// <summary>
        /// Takes the base group type, so WorksheetShapeGroup and any other WorksheetShapeGroupBase
        /// subclass land here; the shapes inside the group are not visited by this method.
        /// </summary>
        public virtual TResult VisitWorksheetShapeGroup(WorksheetShapeGroupBase value, TArg argument)
        { return this.VisitWorksheetShape(value, argument); }

        /// <summary>
        /// End of every chain: with nothing overridden, any visit returns null for reference types
        /// and the zero value for value types.
        /// </summary>
        public virtual TResult DefaultVisit(WorksheetShape value, TArg argument)
        { return default(TResult); }

        public virtual TResult VisitWorksheetShape(WorksheetShape value, TArg argument)
        { return this.DefaultVisit(value, argument); }

        /// <summary>
        /// Middle level of the chain: for example VisitRectangleShape calls this, which calls
        /// VisitWorksheetShape, which calls DefaultVisit.
        /// </summary>
        public virtual TResult VisitWorksheetShapeWithText(WorksheetShapeWithText value, TArg argument)
        { return this.VisitWorksheetShape(value, argument); }

        #endregion
    }
}
