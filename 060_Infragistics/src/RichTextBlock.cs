namespace Infragistics
{
    /// <summary>
    /// Represents a block in a rich text document.
    /// </summary>
    public abstract class RichTextBlock : RichTextElement
    {
        #region Public Properties

        /// <summary>
        /// Gets or sets indent value of the block.
        /// </summary>
        public int Indent
        {
            // Stored as given; no range is enforced here.
            get;
            set;
        }
        #endregion

        #region Base Class Overrides

        /// <summary>
        /// Initializes the current object based on the values of the other object of the same type.
        /// </summary>
        /// <param name="other">An existing instance of the same type of <see cref="RichTextElement"/>.</param>
        /// <param name="includeChildren">Indicates whether children are copied or not.</param>
        public override void InitializeFrom(RichTextElement other, bool includeChildren)
        {
            // Base is not called; only the indent is copied, for any block type.
            if (other is RichTextBlock)
            {
                RichTextBlock block = (RichTextBlock)other;
                Indent = block.Indent;
            }
        }

        #endregion
    }
}
