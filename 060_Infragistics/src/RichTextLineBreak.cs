namespace Infragistics
{
    /// <summary>
    /// Represents a line break within a rich text paragraph.
    /// </summary>
    public sealed class RichTextLineBreak : RichTextInline
    {
        #region Creation
        
        /// <summary>
        /// Initializes an empty instance of <see cref="RichTextLineBreak"/>.
        /// </summary>
        public RichTextLineBreak()
        {

        }
        #endregion

        #region Base Class Overrides
        
        /// <summary>
        /// Accepts a visitor which can implement the behavior for a particular visitor making the <see cref="RichTextModel"/> easily extensible.
        /// </summary>
        /// <param name="visitor">An object implementing <see cref="IRichTextElementVisitor"/>.</param>
        public override void Accept(IRichTextElementVisitor visitor)
        {
            // Routes to the visitor's line-break handler; a line break carries no data of its own.
            visitor.VisitLineBreak(this);
        }

        /// <summary>
        /// Creates a new instance of the element.
        /// </summary>
        /// <returns>A new instance of the element</returns>
        public override RichTextElement CreateNew()
        {
            // Returns a fresh line break; there is no state to copy.
            return new RichTextLineBreak();
        }
        #endregion
    }
}
