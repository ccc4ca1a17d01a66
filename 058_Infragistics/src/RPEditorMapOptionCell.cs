/*
 * A map picker row cell with square corners, an arrow expander and indented content, which can
 * report expansion changes together with the cell itself.
 */
namespace Infragistics
{
    /// <summary>
    /// Represents a row cell in our UI picker.
    /// </summary>
    public class RPEditorMapOptionCell : CPGridViewItemExpandableCell
    {
        #region Constructors / Destructor / Dispose

        public RPEditorMapOptionCell(string contextId, string style, string id): base(contextId, style, id)
        {
            this.SetCornerRadius(0);
            this.ExpansionType = CPGridViewItemExpandableType.Arrow;
            this.CustomRightEdgePadding = this.CurrentTheme.Padding5;
        }

        #endregion
        #region Layout

        public override bool HasIndentContent { get { return true; } }

        #endregion

        public void AddSelfReferenceExpansionChangedListener(ObjectBoolBlock block)
        {
            // Replaces the sender argument with this cell, so the block can read the cell's path
            // and data.
            this.AddExpansionChangedListener(delegate (object d, bool b) { block(this, b); });
        }
    }
}
