namespace Infragistics
{
    /// <summary>
    /// Represents an element that displays a horizontal line.
    /// </summary>
    public class RichTextHorizontalRule : RichTextBlock
    {
        #region Creation
        
        /// <summary>
        /// Initializes an empty instance of <see cref="RichTextHorizontalRule"/>.
        /// </summary>
        public RichTextHorizontalRule()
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
            // Double dispatch to the visitor's horizontal-rule handler.
            visitor.VisitHorizontalRule(this);
        }

        /// <summary>
        /// Creates a new instance of the element.
        /// </summary>
        /// <returns>A new instance of the element</returns>
        public override RichTextElement CreateNew()
        {
            // Only the indent needs copying, which the base InitializeFrom does.
            return new RichTextHorizontalRule();
        }
        #endregion
    }

    /// <summary>
    /// Represents a paragraph of text with an optional heading style.
    /// </summary>
    public class RichTextParagraph : RichTextBlock
    {
        #region Private Non-Public Members
        /// <summary>
        /// Created eagerly, unlike in a span, so Inlines is never null.
        /// </summary>
        private RichTextCollection<RichTextInline> _inlines = new RichTextCollection<RichTextInline>();
        #endregion Private Non-Public Members

        #region Creation
        
        /// <summary>
        /// Initialies an empty instance of <see cref="RichTextParagraph"/>
        /// </summary>
        public RichTextParagraph()
        {

        }
        #endregion

        #region Public Properties

        /// <summary>
        /// Gets <see cref="RichTextCollection"/> of <see cref="RichTextInline"/> elements that comprise the paragraph.
        /// </summary>
        public RichTextCollection<RichTextInline> Inlines
        {
            get { return _inlines; }
        }

        private System.Windows.TextAlignment _textAlignment;
        /// <summary>
        /// Gets or sets <see cref="System.Windows.TextAlignment"/> of the paragraph.
        /// </summary>
        public System.Windows.TextAlignment TextAlignment
        {
            get { return _textAlignment; }
            set { _textAlignment = value; }
        }

        private ParagraphStyle _style;
        /// <summary>
        /// Gets or sets <see cref="ParagraphStyle"/> of the paragraph.
        /// </summary>
        public ParagraphStyle Style
        {
            get { return _style; }
            set { _style = value; }
        }
        #endregion

        #region Base Class Overrides
        
        /// <summary>
        /// Accepts a visitor which can implement the behavior for a particular visitor making the <see cref="RichTextModel"/> easily extensible.
        /// </summary>
        /// <param name="visitor">An object implementing <see cref="IRichTextElementVisitor"/>.</param>
        public override void Accept(IRichTextElementVisitor visitor)
        {
            // Double dispatch to the visitor's paragraph handler.
            visitor.VisitParagraph(this);
        }

        /// <summary>
        /// Creates a new instance of the element.
        /// </summary>
        /// <returns>A new instance of the element</returns>
        public override RichTextElement CreateNew()
        {
            return new RichTextParagraph();
        }

        /// <summary>
        /// Initializes the current object based on the values of the other object of the same type.
        /// </summary>
        /// <param name="other">An existing instance of the same type of <see cref="RichTextElement"/>.</param>
        /// <param name="includeChildren">Indicates whether children are copied or not.</param>
        public override void InitializeFrom(RichTextElement other, bool includeChildren)
        {
            // The base call copies the indent.
            base.InitializeFrom(other, includeChildren);
            if (other is RichTextParagraph)
            {
                var block = (RichTextParagraph)other;
                TextAlignment = block.TextAlignment;
                // The style reference is shared, not copied.
                Style = block.Style;
                if (includeChildren)
                {
                    // Inline references are shared, so edits to a shared child show up in both
                    // paragraphs.
                    Inlines.InitializeFrom(block.Inlines);
                }
            }
        }
        #endregion
    }

    /// <summary>
    /// Represents an ordered or unordered collection of items.
    /// </summary>
    public class RichTextList : RichTextBlock
    {
        #region Private Non-Public Members

        /// <summary>
        /// Numbering starts at 1 unless Start is changed.
        /// </summary>
        private int _start = 1;
        private RichTextListStyle _style;
        private RichTextCollection<RichTextListItem> _listItems = new RichTextCollection<RichTextListItem>();
        #endregion Private Non-Public Members

        #region Creation

        /// <summary>
        /// Initializes an instance of <see cref="RichTextList"/>.
        /// </summary>
        public RichTextList()
        {

        }
        #endregion

        #region Public Properties

        /// <summary>
        /// Gets the <see cref="RichTextCollection"/> of <see cref="RichTextListItem"/> objects.
        /// </summary>
        public RichTextCollection<RichTextListItem> ListItems
        {
            get { return _listItems; }
        }

        /// <summary>
        /// Gets or sets an integer value that contains the starting sequence position for the items in the list.
        /// </summary>
        public int Start
        {
            get { return _start; }
            set { _start = value; }
        }

        /// <summary>
        /// The <see cref="RichTextListStyle"/> contained in the document.
        /// </summary>
        public RichTextListStyle Style
        {
            get { return _style; }
            set { _style = value; }
        }
        #endregion

        #region Base Class Overrides

        /// <summary>
        /// Accepts a visitor which can implement the behavior for a particular visitor making the <see cref="RichTextModel"/> easily extensible.
        /// </summary>
        /// <param name="visitor">An object implementing <see cref="IRichTextElementVisitor"/>.</param>
        public override void Accept(IRichTextElementVisitor visitor)
        {
            // Double dispatch to the visitor's list handler.
            visitor.VisitList(this);
        }

        /// <summary>
        /// Creates a new instance of the element.
        /// </summary>
        /// <returns>A new instance of the element</returns>
        public override RichTextElement CreateNew()
        {
            return new RichTextList();
        }

        /// <summary>
        /// Initializes the current object based on the values of the other object of the same type.
        /// </summary>
        /// <param name="other">An existing instance of the same type of <see cref="RichTextElement"/>.</param>
        /// <param name="includeChildren">Indicates whether children are copied or not.</param>
        public override void InitializeFrom(RichTextElement other, bool includeChildren)
        {
            // The base call copies the indent.
            base.InitializeFrom(other, includeChildren);
            if (other is RichTextList)
            {
                var list = (RichTextList)other;
                Style = list.Style;
                Start = list.Start;
                if (includeChildren)
                {
                    // Item references are shared between the two lists.
                    ListItems.InitializeFrom(list.ListItems);
                }
            }
        }
        #endregion
    }

    /// <summary>
    /// Represents an item in a regular list.
    /// </summary>
    public class RichTextListItem : RichTextElement
    {
        #region Creation

        /// <summary>
        /// Initializes an instance of <see cref="RichTextListItem"/>.
        /// </summary>
        public RichTextListItem()
        {

        }

        #endregion

        #region Public Properties

        private RichTextCollection<RichTextBlock> _blocks = new RichTextCollection<RichTextBlock>();
        /// <summary>
        /// Gets the collection of RichTextBlockElement objects that represent the content of the list item.
        /// </summary>
        public RichTextCollection<RichTextBlock> Blocks
        {
            get
            {
                return _blocks;
            }
        }

        #endregion

        #region Base Class Overrides
        
        /// <summary>
        /// Accepts a visitor which can implement the behavior for a particular visitor making the <see cref="RichTextModel"/> easily extensible.
        /// </summary>
        /// <param name="visitor">An object implementing <see cref="IRichTextElementVisitor"/>.</param>
        public override void Accept(IRichTextElementVisitor visitor)
        {
            // Double dispatch to the visitor's list-item handler.
            visitor.VisitListItem(this);
        }

        /// <summary>
        /// Creates a new instance of the element.
        /// </summary>
        /// <returns>A new instance of the element</returns>
        public override RichTextElement CreateNew()
        {
            return new RichTextListItem();
        }

        /// <summary>
        /// Initializes the current object based on the values of the other object of the same type.
        /// </summary>
        /// <param name="other">An existing instance of the same type of <see cref="RichTextElement"/>.</param>
        /// <param name="includeChildren">Indicates whether children are copied or not.</param>
        public override void InitializeFrom(RichTextElement other, bool includeChildren)
        {
            // There is no base call, because a list item has no properties outside its blocks.
            if (other is RichTextListItem)
            {
                var listItem = (RichTextListItem)other;
                if (includeChildren)
                {
                    // Block references are shared between the two items.
                    Blocks.InitializeFrom(listItem.Blocks);
                }
            }
        }
        #endregion
    }
}
