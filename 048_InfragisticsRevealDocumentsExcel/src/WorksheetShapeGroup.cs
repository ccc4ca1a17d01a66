/*
 * Concrete shape group with no members of its own; both constructors only forward to the base.
 */
namespace Infragistics.Reveal.Documents.Excel
{
    public class WorksheetShapeGroup : WorksheetShapeGroupBase
    {
        #region Constructors

        public WorksheetShapeGroup()
            : base() { }
        internal WorksheetShapeGroup(bool loading)
            : base(loading) { }

        #endregion //Constructors
    }
}
