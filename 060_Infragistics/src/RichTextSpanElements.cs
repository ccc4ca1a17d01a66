namespace Infragistics
{
    /// <summary>
    /// Represents a group of inlines formatted with a bold emphasis.
    /// </summary>
    public class RichTextBold : RichTextSpan
    {
        #region Constructor
        /// <summary>
        /// Initializes an empty instance of <see cref="RichTextBold"/>.
        /// </summary>
        public RichTextBold()
        {

        }

        /// <summary>
        /// Initializes an instance of <see cref="RichTextBold"/> with the specified inline run.
        /// </summary>
        /// <param name="item">An inline run to add into the span.</param>
        public RichTextBold(RichTextInline item)
            : base(item)
        {

        }


        /// <summary>
        /// Initializes an instance of <see cref="RichTextBold"/> with the specified inline runs.
        /// </summary>
        /// <param name="inlines">Group of inline runs.</param>
        public RichTextBold(RichTextInline[] inlines)
            : base(inlines)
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
            // Double dispatch to the visitor's bold handler.
            visitor.VisitBold(this);
        }

        /// <summary>
        /// Creates a new instance of the element.
        /// </summary>
        /// <returns>A new instance of the element</returns>
        public override RichTextElement CreateNew()
        {
            // Only the type matters; no state of its own needs copying.
            return new RichTextBold();
        }
        #endregion
    }

    /// <summary>
    /// Represents a group of inlines formatted with an italic emphasis.
    /// </summary>
    public class RichTextItalic : RichTextSpan
    {
        #region Constructor
        
        /// <summary>
        /// Initializes an empty instance of <see cref="RichTextItalic"/>.
        /// </summary>
        public RichTextItalic()
        {

        }

        /// <summary>
        /// Initializes an instance of <see cref="RichTextItalic"/> with the specified inline run.
        /// </summary>
        /// <param name="item">An inline run to add into the span.</param>
        public RichTextItalic(RichTextInline item)
            : base(item)
        {
            
        }

        /// <summary>
        /// Initializes an instance of <see cref="RichTextItalic"/> with the specified inline runs.
        /// </summary>
        /// <param name="inlines">Group of inline runs.</param>
        public RichTextItalic(RichTextInline[] inlines)
            : base(inlines)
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
            // Double dispatch to the visitor's italic handler.
            visitor.VisitItalic(this);
        }

        /// <summary>
        /// Creates a new instance of the element.
        /// </summary>
        /// <returns>A new instance of the element</returns>
        public override RichTextElement CreateNew()
        {
            // Only the type matters; no state of its own needs copying.
            return new RichTextItalic();
        }
        #endregion
    }

    /// <summary>
    /// Represents a group of inlines that are shown with a strikethrough emphasis.
    /// </summary>
    public class RichTextStrikeThrough : RichTextSpan
    {
        #region Constructor
        
        /// <summary>
        /// Initializes an empty instance of <see cref="RichTextStrikeThrough"/>.
        /// </summary>
        public RichTextStrikeThrough()
        {

        }

        /// <summary>
        /// Initializes an instance of <see cref="RichTextStrikeThrough"/> with the specified inline run.
        /// </summary>
        /// <param name="item">An inline run to add into the span.</param>
        public RichTextStrikeThrough(RichTextInline item)
            : base(item)
        {

        }

        /// <summary>
        /// Initializes an instance of <see cref="RichTextStrikeThrough"/> with the specified inline runs.
        /// </summary>
        /// <param name="inlines">Group of inline runs.</param>
        public RichTextStrikeThrough(RichTextInline[] inlines)
            : base(inlines)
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
            // Double dispatch to the visitor's strike-through handler.
            visitor.VisitStrikeThrough(this);
        }

        /// <summary>
        /// Creates a new instance of the element.
        /// </summary>
        /// <returns>A new instance of the element</returns>
        public override RichTextElement CreateNew()
        {
            // Only the type matters; no state of its own needs copying.
            return new RichTextStrikeThrough();
        }
        #endregion
    }

    /// <summary>
    /// Represents a group of inlines that are shown with an underline emphasis.
    /// </summary>
    public class RichTextUnderline : RichTextSpan
    {
      
        #region Constructor
        /// <summary>
        /// Initializes an empty instance of <see cref="RichTextUnderline"/>.
        /// </summary>
        public RichTextUnderline()
        {

        }

        /// <summary>
        /// Initializes an instance of <see cref="RichTextUnderline"/> with the specified inline run.
        /// </summary>
        /// <param name="item">An inline run to add into the span.</param>
        public RichTextUnderline(RichTextInline item)
            : base(item)
        {

        }
        
        /// <summary>
        /// Initializes an instance of <see cref="RichTextUnderline"/> with the specified inline runs.
        /// </summary>
        /// <param name="inlines">Group of inline runs.</param>
        public RichTextUnderline(RichTextInline[] inlines)
            : base(inlines)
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
            // Double dispatch to the visitor's underline handler.
            visitor.VisitUnderline(this);
        }

        /// <summary>
        /// Creates a new instance of the element.
        /// </summary>
        /// <returns>A new instance of the element</returns>
        public override RichTextElement CreateNew()
        {
            // Only the type matters; no state of its own needs copying.
            return new RichTextUnderline();
        }
        #endregion
    }

    /// <summary>
    /// Represents a group of inlines that form a mention.
    /// </summary>
    public class RichTextMention : RichTextSpan
    {
        #region Public Properties

        /// <summary>
        /// The string identifier for the mention.
        /// </summary>
        public string Id
        {
            // Not checked for null or uniqueness here.
            get;
            set;
        }

        #endregion

        #region Base Class Overrides
                
        /// <summary>
        /// Accepts a visitor which can implement the behavior for a particular visitor making the <see cref="RichTextModel"/> easily extensible.
        /// </summary>
        /// <param name="visitor">An object implementing <see cref="IRichTextElementVisitor"/>.</param>
        public override void Accept(IRichTextElementVisitor visitor)
        {
            // Double dispatch to the visitor's mention handler.
            visitor.VisitMention(this);
        }
        
        /// <summary>
        /// Creates a new instance of the element.
        /// </summary>
        /// <returns>A new instance of the element</returns>
        public override RichTextElement CreateNew()
        {
            // The Id is filled in later by InitializeFrom.
            return new RichTextMention();
        }

        /// <summary>
        /// Initializes the current object based on the values of the other object of the same type.
        /// </summary>
        /// <param name="other">An existing instance of the same type of <see cref="RichTextElement"/>.</param>
        /// <param name="includeChildren">Indicates whether children are copied or not.</param>
        public override void InitializeFrom(RichTextElement other, bool includeChildren)
        {
            // Base handles children; the Id is copied here.
            base.InitializeFrom(other, includeChildren);
            if (other is RichTextMention)
            {
                var span = (RichTextMention)other;
                // The Id is copied even when children are excluded, so CreateEmpty keeps it.
                Id = span.Id;
            }
        }
        #endregion
    }

    /// <summary>
    /// Represents a group of inlines that form a hyperlink.
    /// </summary>
    public class RichTextHyperlink : RichTextSpan
    {
        #region Public Properties

        /// <summary>
        /// The URI of the link.
        /// </summary>
        public string Uri
        {
            // Kept as a plain string; nothing here parses or checks it.
            get;
            set;
        }

        /// <summary>
        /// A block that can cause a callback when the hyperlink is clicked or tapped.
        /// </summary>
        public ExecutionBlock Action
        {
            // May be null; the link can exist without a callback.
            get;
            set;
        }

        #endregion

        #region Base Class Overrides

        /// <summary>
        /// Accepts a visitor which can implement the behavior for a particular visitor making the <see cref="RichTextModel"/> easily extensible.
        /// </summary>
        /// <param name="visitor">An object implementing <see cref="IRichTextElementVisitor"/>.</param>
        public override void Accept(IRichTextElementVisitor visitor)
        {
            // Double dispatch to the visitor's hyperlink handler.
            visitor.VisitHyperlink(this);
        }

        /// <summary>
        /// Creates a new instance of the element.
        /// </summary>
        /// <returns>A new instance of the element</returns>
        public override RichTextElement CreateNew()
        {
            // Uri and Action are filled in later by InitializeFrom.
            return new RichTextHyperlink();
        }

        /// <summary>
        /// Initializes the current object based on the values of the other object of the same type.
        /// </summary>
        /// <param name="other">An existing instance of the same type of <see cref="RichTextElement"/>.</param>
        /// <param name="includeChildren">Indicates whether children are copied or not.</param>
        public override void InitializeFrom(RichTextElement other, bool includeChildren)
        {
            base.InitializeFrom(other, includeChildren);
            if (other is RichTextHyperlink)
            {
                var span = (RichTextHyperlink)other;
                // The delegate is shared, so a copied link calls the same callback.
                Action = span.Action;
                Uri = span.Uri;
            }
        }
        #endregion
    }

    /// <summary>
    /// Represents a group of inlines that are sized relative to their parent.
    /// </summary>
    public class RichTextRelativeSize : RichTextSpan
    {
        #region Constructor

        /// <summary>
        /// Initializes an instance of <see cref="RichTextRelativeSize"/> with a specified <see cref="RichTextRelativeFontSize "/>.
        /// </summary>
        /// <param name="relativeSize">A <see cref="RichTextRelativeFontSize "/> that specifies the relative size.</param>
        public RichTextRelativeSize(RichTextRelativeFontSize relativeSize)
        {
            // The size is the span's only state besides its children.
            RelativeSize = relativeSize;
        }

        /// <summary>
        /// Initializes an instance of <see cref="RichTextRelativeSize"/> with the specified <see cref="RichTextRelativeFontSize "/> and an inline run.
        /// </summary>
        /// <param name="relativeSize">A <see cref="RichTextRelativeFontSize "/> that specifies the relative size.</param>
        /// <param name="item">An inline run to add into the span.</param>
        public RichTextRelativeSize(RichTextRelativeFontSize relativeSize, RichTextInline item)
            : base(item)
        {
            // Base adds the inline before the size is set.
            RelativeSize = relativeSize;
        }

        /// <summary>
        /// Initializes an instance of <see cref="RichTextRelativeSize"/> with the specified <see cref="RichTextRelativeFontSize "/> and a group of inline runs.
        /// </summary>
        /// <param name="relativeSize">A <see cref="RichTextRelativeFontSize "/> that specifies the relative size.</param>
        /// <param name="inlines">Group of inline runs.</param>
        public RichTextRelativeSize(RichTextRelativeFontSize relativeSize, RichTextInline[] inlines)
            : base(inlines)
        {
            // Base adds the inlines before the size is set.
            RelativeSize = relativeSize;
        }
        #endregion

        #region Public Properties

        /// <summary>
        /// Gets or sets a <see cref="RichTextRelativeFontSize"/> that specifies the relative size of the inlines.
        /// </summary>
        public RichTextRelativeFontSize RelativeSize
        {
            // The value is stored as given and is not checked.
            get;
            set;
        }
        #endregion

        #region Base Class Overrides

        /// <summary>
        /// Accepts a visitor which can implement the behavior for a particular visitor making the <see cref="RichTextModel"/> easily extensible.
        /// </summary>
        /// <param name="visitor">An object implementing <see cref="IRichTextElementVisitor"/>.</param>
        public override void Accept(IRichTextElementVisitor visitor)
        {
            // Double dispatch to the visitor's relative-size handler.
            visitor.VisitRelativeSize(this);
        }

        /// <summary>
        /// Creates a new instance of the element.
        /// </summary>
        /// <returns>A new instance of the element</returns>
        public override RichTextElement CreateNew()
        {
            // There is no parameterless constructor, so the current size is passed; InitializeFrom
            // then overwrites it from the source.
            return new RichTextRelativeSize(RelativeSize);
        }

        /// <summary>
        /// Initializes the current object based on the values of the other object of the same type.
        /// </summary>
        /// <param name="other">An existing instance of the same type of <see cref="RichTextElement"/>.</param>
        /// <param name="includeChildren">Indicates whether children are copied or not.</param>
        public override void InitializeFrom(RichTextElement other, bool includeChildren)
        {
            // Base handles children; the size is copied here.
            base.InitializeFrom(other, includeChildren);
            if (other is RichTextRelativeSize)
            {
                var span = (RichTextRelativeSize)other;
                RelativeSize = span.RelativeSize;
            }
        }
        #endregion
    }
}
