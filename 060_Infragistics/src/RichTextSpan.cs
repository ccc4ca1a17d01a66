namespace Infragistics
{
    /// <summary>
    /// Represents an inline text element that can contain other inline text elements.
    /// </summary>
    public abstract class RichTextSpan : RichTextInline
    {
        #region Private Non-Public Members

        /// <summary>
        /// Created lazily by Inlines, so an empty span holds no collection until asked for one.
        /// </summary>
        private RichTextCollection<RichTextInline> _inlines;
        #endregion


        #region Constructor

        /// <summary>
        /// Initializes an empty instance of <see cref="RichTextSpan"/>.
        /// </summary>
        protected RichTextSpan()
        {

        }

        /// <summary>
        /// Initializes an instance of <see cref="RichTextSpan"/> with the specified inline run.
        /// </summary>
        /// <param name="item">An inline run to add into the span.</param>
        protected RichTextSpan(RichTextInline item)
        {
            // Reading Inlines creates the collection before the first item is added.
            this.Inlines.Add(item);
        }

        /// <summary>
        /// Initializes an instance of <see cref="RichTextSpan"/> with the specified inline runs.
        /// </summary>
        /// <param name="inlines">A group of inline runs.</param>
        protected RichTextSpan(RichTextInline[] inlines)
        {
            // A null array throws; the items keep their array order.
            for (int i = 0; i < inlines.Length; ++i)
            {
                this.Inlines.Add(inlines[i]);
            }
        }

        /// <summary>
        /// Creates a new TextSpan with the same type as the current instance but without any children/inlines.
        /// </summary>
        /// <returns></returns>
        public RichTextSpan CreateEmpty()
        {
            // Builds a copy of the same concrete type with the span's own properties but no
            // inlines.
            RichTextElement element = CreateNew();
            if (element != null)
            {
                element.InitializeFrom(this, false);
            }
            // Throws when a subclass's CreateNew returns something other than a span.
            return (RichTextSpan)element;
        }
        #endregion

        #region Public Properties

        /// <summary>
        /// Indicates whether the span has any inlines.
        /// </summary>
        public bool HasInlines
        {
            // Reads the field, not the property, so checking does not create a collection.
            get { return _inlines != null && _inlines.Count > 0; }
        }

        /// <summary>
        /// The inlines in the span.
        /// </summary>
        public RichTextCollection<RichTextInline> Inlines
        {
            get
            {
                if (_inlines == null)
                    _inlines = new RichTextCollection<RichTextInline>();
                return _inlines;
            }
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
            base.InitializeFrom(other, includeChildren);
            // Children are copied only when asked for and only from another span; the element
            // references are shared, not cloned.
            if (includeChildren && other is RichTextSpan)
            {
                RichTextSpan span = (RichTextSpan)other;
                this.Inlines.InitializeFrom(span.Inlines);
            }
        }
        #endregion
    }
}
