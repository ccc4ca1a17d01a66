namespace Infragistics
{
    /// <summary>
    /// Represents an inline image.
    /// </summary>
    public class RichTextInlineImage : RichTextInline
    {
        #region Creation

        /// <summary>
        /// Initializes an empty instance of <see cref="RichTextInlineImage"/>.
        /// </summary>
        public RichTextInlineImage()
        {

        }

        /// <summary>
        /// Initializes an instance of <see cref="RichTextInlineImage"/>.
        /// </summary>
        /// <param name="image"></param>
        public RichTextInlineImage(CPImage image)
        {
            // Wraps an image that is already loaded, so GetImage returns it synchronously.
            Image = new RichTextImage(image);
        }
        #endregion

        #region Public Properties

        /// <summary>
        /// The image that is displayed in the span.
        /// </summary>
        public RichTextImage Image { get; set; }

        /// <summary>
        /// The width that the image will be laid out with.
        /// </summary>
        public int LayoutWidth { get; set; }

        /// <summary>
        /// The height that the image will be laid out with.
        /// </summary>
        public int LayoutHeight { get; set; }
        #endregion

        #region Base Class Overrides

        /// <summary>
        /// Accepts a visitor which can implement the behavior for a particular visitor making the <see cref="RichTextModel"/> easily extensible.
        /// </summary>
        /// <param name="visitor">An object implementing <see cref="IRichTextElementVisitor"/>.</param>
        public override void Accept(IRichTextElementVisitor visitor)
        {
            // Double dispatch: the visitor's image handler gets the concrete type.
            visitor.VisitInlineImage(this);
        }

        /// <summary>
        /// Creates a new instance of the element.
        /// </summary>
        /// <returns>A new instance of the element</returns>
        public override RichTextElement CreateNew()
        {
            return new RichTextInlineImage();
        }

        /// <summary>
        /// Initializes the current object based on the values of the other object of the same type.
        /// </summary>
        /// <param name="other">An existing instance of the same type of <see cref="RichTextElement"/>.</param>
        /// <param name="includeChildren">Indicates whether children are copied or not.</param>
        public override void InitializeFrom(RichTextElement other, bool includeChildren)
        {
            // Base values are copied first, then the image fields.
            base.InitializeFrom(other, includeChildren);
            if (other is RichTextInlineImage)
            {
                var imageSpan = (RichTextInlineImage)other;
                // The RichTextImage is shared rather than copied, so both elements see the same
                // load state and cached image.
                Image = imageSpan.Image;
                LayoutHeight = imageSpan.LayoutHeight;
                LayoutWidth = imageSpan.LayoutWidth;
            }
        }

        #endregion
    }
}
