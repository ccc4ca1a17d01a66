namespace Infragistics
{
    /// <summary>
    /// Represents a run of characters.
    /// </summary>
    public class RichTextRun : RichTextInline
    {

        #region Creation
        
        /// <summary>
        /// Initializes an empty instance of <see cref="RichTextRun"/>.
        /// </summary>
        public RichTextRun()
        {

        }

        /// <summary>
        /// Initializes an instance of <see cref="RichTextRun"/> with specified text.
        /// </summary>
        /// <param name="text">The string of characters in the run.</param>
        public RichTextRun(string text)
        {
            // Text may be null; nothing here checks it.
            Text = text;
        }

        #endregion

        #region Public Properties
        
        /// <summary>
        /// The text to appear in the run.
        /// </summary>
        public string Text { get; set; }
        #endregion

        #region Base Class Overrides

        /// <summary>
        /// Accepts a visitor which can implement the behavior for a particular visitor making the <see cref="RichTextModel"/> easily extensible.
        /// </summary>
        /// <param name="visitor">An object implementing <see cref="IRichTextElementVisitor"/>.</param>
        public override void Accept(IRichTextElementVisitor visitor)
        {
            // Double dispatch to the visitor's run handler.
            visitor.VisitRun(this);
        }

        /// <summary>
        /// Creates a new instance of the element.
        /// </summary>
        /// <returns>A new instance of the element</returns>
        public override RichTextElement CreateNew()
        {
            // Gives an empty run; InitializeFrom fills in the text.
            return new RichTextRun();
        }

        /// <summary>
        /// Initializes the current object based on the values of the other object of the same type.
        /// </summary>
        /// <param name="other">An existing instance of the same type of <see cref="RichTextElement"/>.</param>
        /// <param name="includeChildren">Indicates whether children are copied or not.</param>
        public override void InitializeFrom(RichTextElement other, bool includeChildren)
        {
            // The text is copied whether or not children are included, because a run has no
            // children.
            base.InitializeFrom(other, includeChildren);
            if (other is RichTextRun)
            {
                var run = (RichTextRun)other;
                Text = run.Text;
            }
        }
        #endregion
    }
}
