using System;

namespace Infragistics
{
    /// <summary>
    /// Represents a collection of strongly typed <see cref="RichTextElement"/> elements.
    /// </summary>
    /// <typeparam name="T">The tpye of the collection will conform to the type specified as T where the type implements <see cref="RichTextElement"/>.</typeparam>
    public class RichTextCollection<T> where T : RichTextElement
    {
        private CPList _items;
        /// <summary>
        /// Initializes an empty instance of <see cref="RichTextCollection{T}"/>.
        /// </summary>
        public RichTextCollection()
        {
            _items = new CPList();
        }

        /// <summary>
        /// Gets an element in the collectin
        /// </summary>
        /// <param name="index">The index of the element in collection.</param>
        /// <returns>A strongly typed object of the <see cref="RichTextElement"/> collection.</returns>
        public T this[int index]
        {
            get
            {
                // The cast trusts that only T was added; Add is the only way in that takes T.
                return (T)_items[index];
            }
        }

        /// <summary>
        /// Gets the number of elements in the collection.
        /// </summary>
        public int Count
        {
            get
            {
                return _items.Count;
            }
        }

        /// <summary>
        /// Accepts a visitor which can implement the behavior for a particular visitor making the <see cref="RichTextModel"/> easily extensible.
        /// </summary>
        /// <param name="visitor">An object implementing <see cref="IRichTextElementVisitor"/>.</param>
        public void Accept( IRichTextElementVisitor visitor )
        {
            // The count is read once, so items added by a visitor during the walk are not visited.
            int count = this.Count;
            for (int i = 0; i < count; ++i)
            {
                this[i].Accept( visitor );
            }
        }

        /// <summary>
        /// Adds an element to the end of the collection.
        /// </summary>
        /// <param name="item">The object to add.</param>
        public void Add(T item)
        {
            _items.Add(item);
        }

        /// <summary>
        /// Gets the ordinal position of a specified element.
        /// </summary>
        /// <param name="item">The element that is in the collection.</param>
        /// <returns>Integer ordinal position of the element.</returns>
        public int IndexOf(RichTextElement item)
        {
            // Accepts any element and returns -1 or the backing list's equivalent when it is
            // absent.
            return _items.IndexOf(item);
        }

        /// <summary>
        /// Removes an item at the specified index.
        /// </summary>
        /// <param name="index">The index of the item to remove.</param>
        public void RemoveAt(int index)
        {
            _items.RemoveAt(index);
        }

        /// <summary>
        /// Initializes the current object based on the values of the other object of the same type.
        /// </summary>
        /// <param name="other">An existing instance of the same the tpye as T.</param>
        public void InitializeFrom(RichTextCollection<T> other)
        {
            // Clears this list first, so calling with itself as the source leaves it empty.
            _items.Clear();
            var count = other.Count;
            for (int i = 0; i < count; ++i)
            {
                var element = other[i];
                // References are copied, not clones, so an element can sit in two collections at
                // once.
                _items.Add(element);
            }
        }

        /// <summary>
        /// Exposes the backing list within the assembly, bypassing the typed Add.
        /// </summary>
        internal CPList InnerList { get { return _items; } }
    }
    
    /// <summary>
    /// Represents formatted rich text content.
    /// </summary>
    public class RichTextDocument
    {
        #region Public Properties
        
        /// <summary>
        /// Gets a collection of RichTextBlockElement objects that define the content of the RichTextDocument.
        /// </summary>
        public RichTextCollection<RichTextBlock> Blocks
        {
            get
            {
                return _blocks;
            }
        }
        #endregion

        /// <summary>
        /// Created with the document, so Blocks is never null.
        /// </summary>
        private RichTextCollection<RichTextBlock> _blocks = new RichTextCollection<RichTextBlock>();
    }

    /// <summary>
    /// Encapsulates a place in a document.
    /// </summary>
    internal class RichTextDocumentPointer
    {
        #region Constructors

        /// <summary>
        /// Initializes an instance of RichTextDocumentPointer.
        /// </summary>
        /// <param name="document">The RichTextModel document this pointer refers to.</param>
        /// <param name="element">The element of the document that this pointer refers to.</param>
        internal RichTextDocumentPointer(RichTextDocument document, RichTextElement element)
        {
            // Neither value is checked; the pointer does not confirm the element belongs to the
            // document.
            this.Document = document;
            this.Element = element;
        }

        #endregion //Constructors  

        #region Internal Properties

        /// <summary>
        /// Gets the document referred to by the pointer.
        /// </summary>
        internal RichTextDocument Document { get; private set; }

        /// <summary>
        /// Gets the element referred to by the pointer.
        /// </summary>
        internal RichTextElement Element { get; private set; }

        #endregion //Internal Properties
    }
}
