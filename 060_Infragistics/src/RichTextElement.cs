namespace Infragistics
{
    /// <summary>
    /// Base class for document elements of a <see cref="RichTextDocument"/>.
    /// </summary>
    public abstract class RichTextElement
    {
        /// <summary>
        /// Accepts the given visitor.
        /// </summary>
        /// <param name="visitor">The visitor to accept.</param>
        public abstract void Accept(IRichTextElementVisitor visitor);

        /// <summary>
        /// Returns a copy of this object.
        /// </summary>
        public abstract RichTextElement CreateNew();

        /// <summary>
        /// Initializes this object from another object.
        /// </summary>
        /// <param name="other">The other element to initialize from.</param>
        /// <param name="includeChildren">
        /// True if the property value should also be cloned; false if the clone should only
        /// be a shallow copy.
        /// </param>
        /// <remarks>
        /// <p class="body">
        /// The clone copies over the properties but does not copy any event handlers or
        /// databinding information.
        /// </p>
        /// </remarks>
        public abstract void InitializeFrom(RichTextElement other, bool includeChildren);
    }

    /// <summary>
    /// Class that represents a rich text inline element.
    /// </summary>
    /// <remarks>
    /// <p class="body">
    /// This base class is not intended to be used directly. Instead, derived objects like <see cref="RichTextString"/>
    /// can be added to a <see cref="RichTextParagraph"/> and further represented in a <see cref="XamRichTextEditor"/>
    /// control through an editor and viewer.
    /// </p>
    /// </remarks>
    /// <seealso cref="RichTextString"/>
    /// <seealso cref="RichTextParagraph"/>
    /// <seealso cref="RichTextDocument"/>
    public abstract class RichTextInline : RichTextElement
    {
        /// <summary>
        /// Gets the color used for the foreground of this element.
        /// </summary>
        public CPThemeColor Foreground { get; set; }

        /// <summary>
        /// Stored and copied alongside Foreground.
        /// </summary>
        public string ForegroundSource { get; set; }

        /// <summary>
        /// Gets the color used for the background of this element.
        /// </summary>
        public CPThemeColor Background { get; set; }

        public string BackgroundSource { get; set; }

        /// <summary>
        /// Initializes this object from another object.
        /// </summary>
        /// <param name="other">The other element to initialize from.</param>
        /// <param name="includeChildren">
        /// True if the property value should also be cloned; false if the clone should only
        /// be a shallow copy.
        /// </param>
        /// <remarks>
        /// <p class="body">
        /// The clone copies over the properties but does not copy any event handlers or
        /// databinding information.
        /// </p>
        /// </remarks>
        public override void InitializeFrom(RichTextElement other, bool includeChildren)
        {
            // Elements that are not inlines are ignored and leave this one unchanged. The colour
            // objects are assigned by reference, not cloned.
            if (other is RichTextInline)
            {
                RichTextInline inl = (RichTextInline)other;
                this.Foreground = inl.Foreground;
                this.ForegroundSource = inl.ForegroundSource;
                this.Background = inl.Background;
                this.BackgroundSource = inl.BackgroundSource;
            }
        }
    }
}
