/*
 * Copies the part of a RichTextDocument lying between two pointers into a new document. The
 * visitor walks the tree and pushes each element onto a pending stack: the original element before
 * the start is reached, an empty copy after it. After each child visit the child is popped and
 * attached to the copy of its parent, but only once the start has been reached. The offsets trim
 * the child ranges of the start and end containers and the text of the start and end runs. After
 * the end element, visits push only null markers and the loops stop.
 */
using System;
using System.Windows;

namespace Infragistics
{
    internal class RichTextDocumentSubTree : RichTextElementVisitor
    {
        #region Fields
        /// <summary>
        /// Marker pushed for elements skipped after the end; Peek and Pop turn it back into null.
        /// </summary>
        object NullObj = new object();

        private RichTextDocumentPointer _start;
        private int _startOffset;
        private RichTextDocumentPointer _end;
        private int _endOffset;
        private bool _started;
        private bool _ended;
        private RichTextDocument _doc;
        private CPList /*RichTextElement*/ _pendingTree;
        #endregion //Fields

        #region Constructor
        private RichTextDocumentSubTree(RichTextDocumentPointer start, int startOffset, RichTextDocumentPointer end, int endOffset)
        {
            _doc = start != null ? start.Document : end.Document;
            _start = start;
            _startOffset = startOffset;
            _end = end;
            _endOffset = endOffset;
            // With no start pointer, copying begins at once from the document's first block.
            _started = start == null;
            _pendingTree = new CPList();
        }
        #endregion //Constructor

        #region Methods
        //currnt assumptions of this method : 
        //  they both live in the same document
        //  start comes before end
        //  there are no NULL, text selection
        public static RichTextDocument GetSubTree(RichTextDocumentPointer start, int startOffset,
            RichTextDocumentPointer end, int endOffset)
        {
            // Both pointers null gives null. With only one pointer, the source document is taken
            // from whichever pointer exists.
            if (start == null && end == null)
            {
                return null;
            }

            RichTextDocumentSubTree visitor = new RichTextDocumentSubTree(start, startOffset, end, endOffset);
            RichTextDocument doc = visitor._doc;

            RichTextDocument newDoc = new RichTextDocument();

            // Top-level blocks that survive the walk are appended to the new document in order.
            visitor.ProcessChildren(doc.Blocks.InnerList, 0, doc.Blocks.Count - 1,
                (RichTextElement e) =>
                {
                    newDoc.Blocks.Add((RichTextBlock)e);
                });
            return newDoc;
        }

        private bool IsStart(RichTextElement element)
        {
            return element != null && _start != null && _start.Element == element;
        }

        private bool IsEnd(RichTextElement element)
        {
            return element != null && _end != null && _end.Element == element;
        }
        #endregion //Methods

        #region Overrides

        protected override void VisitElement(RichTextElement element)
        {
         
        }


        #region Element 
        private RichTextElement CreateEmptyCopy(RichTextElement element)
        {
            RichTextElement newItem = element.CreateNew();
            newItem.InitializeFrom(element, false);
            return newItem;
        }

        private void Push(RichTextElement element)
        {
            _pendingTree.Add(element == null ? NullObj : element);
        }

        private RichTextElement Pop()
        {
            if (_pendingTree.Count == 0)
            {
                return null;
            }

            var last = Peek();
            _pendingTree.RemoveAt(_pendingTree.Count - 1);
            return last;
        }

        private RichTextElement Peek()
        {
            if (_pendingTree.Count == 0)
            {
                return null;
            }

            var last = _pendingTree[_pendingTree.Count - 1];
            if (last == NullObj)
            {
                return null;
            }

            return (RichTextElement)last;
        }

        /// <summary>
        /// After the end, a marker is pushed and false is returned, so callers skip the children
        /// and the later Pop yields null.
        /// </summary>
        private bool StartElementProcess(RichTextElement element)
        {
            if (_ended)
            {
                Push(null);
                return false;
            }

            if (IsStart(element))
            {
                _started = true;
                // Once the start is reached, the ancestors already on the stack, which are
                // originals, are replaced by empty copies so the result keeps its enclosing
                // containers. For example, starting in a run inside a paragraph turns [paragraph]
                // into [copy of paragraph], and then a copy of the run is pushed.
                for (int i = 0; i < _pendingTree.Count; i++)
                {
                    _pendingTree[i] = CreateEmptyCopy((RichTextElement)_pendingTree[i]);
                }
            }

            if (_started)
            {
                Push(CreateEmptyCopy(element));
            }
            else
            {
                Push(element);
            }

            return true;
        }


        /// <summary>
        /// Each Accept pushes exactly one stack entry for the child, and Pop takes it back off,
        /// leaving the parent on top for addChild to use.
        /// </summary>
        private void ProcessChildren(CPList richTextCollection, int startIdx, int endIdx, System.Action<RichTextElement> addChild)
        {
            for (int i = startIdx; i <= endIdx; i++)
            {
                
                ((RichTextElement)richTextCollection[i]).Accept(this);
                var item = Pop();
                if (item != null && _started)
                {
                    addChild(item);
                }

                if (_ended)
                {
                    break;
                }
            }
        }
#endregion //Element

        #region ParentElement
        /// <summary>
        /// The start offset skips leading children and the end offset drops trailing ones. With 5
        /// children, a start offset of 2 gives indices 2 to 4, and an end offset of 1 gives 0 to 3.
        /// </summary>
        private void ProcessParentElement(RichTextElement parent, CPList richTextCollection, 
                System.Action<RichTextElement> addChild)
        {
            if (!StartElementProcess(parent))
            {
                return;
            }

            int startIdx = 0;
            int endIdx = richTextCollection.Count - 1;
        
            if (IsStart(parent))
            {
                startIdx += _startOffset;
            }

            if (IsEnd(parent))
            {
                endIdx -= _endOffset;
            }

            ProcessChildren(richTextCollection, startIdx, endIdx, addChild);

            // _ended is set only after the children are processed, so the trimmed range of the end
            // container is still copied.
            if (IsEnd(parent))
            {
                _ended = true;
            }
        }
        #endregion //ParentElement

        #region ChildElement
        protected override void VisitSpan(RichTextSpan span)
        {
            ProcessParentElement(span, span.Inlines.InnerList, 
                (e) =>
                {
                    ((RichTextSpan)Peek()).Inlines.Add((RichTextInline)e);
                });
        }

        public override void VisitParagraph(RichTextParagraph paragraph)
        {
            ProcessParentElement(paragraph, paragraph.Inlines.InnerList, 
                (e) =>
                {
                    ((RichTextParagraph)Peek()).Inlines.Add((RichTextInline)e);
                });
        }

        public override void VisitList(RichTextList list)
        {
            ProcessParentElement(list, list.ListItems.InnerList,
                (e) =>
                {
                    ((RichTextList)Peek()).ListItems.Add((RichTextListItem)e);
                });
        }

        public override void VisitListItem(RichTextListItem item)
        {
            ProcessParentElement(item, item.Blocks.InnerList,
                (e) =>
                {
                    ((RichTextListItem)Peek()).Blocks.Add((RichTextBlock)e);
                });
        }

        /// <summary>
        /// The run's text is trimmed on the copy that is on top of the stack. For "abcdef" with
        /// start offset 1 and end offset 2 in the same run, the result is "bcd". A skipped run
        /// leaves null on top and nothing is changed.
        /// </summary>
        public override void VisitRun(RichTextRun run)
        {
            ProcessElement(run);

            var newRun = (RichTextRun)Peek();
            if (newRun != null)
            {
                var txt = run.Text;
                if (IsEnd(run))
                {
                    txt = CPStringUtility.Substring(txt, 0, txt.Length - _endOffset);
                }

                if (IsStart(run))
                {
                    txt = CPStringUtility.Substring(txt, _startOffset, txt.Length - _startOffset);
                }

                newRun.Text = txt;
            }
        }

        /// <summary>
        /// Used for leaf elements; when the element is the end pointer's element, the walk stops
        /// after it.
        /// </summary>
        private void ProcessElement(RichTextElement element)
        {
            if (!StartElementProcess(element))
            {
                return;
            }

            if (IsEnd(element))
            {
                _ended = true;
            }
        }

        public override void VisitHorizontalRule(RichTextHorizontalRule horizontalRule)
        {
            ProcessElement(horizontalRule);
        }

        public override void VisitInlineImage(RichTextInlineImage image)
        {
            ProcessElement(image);
        }

        public override void VisitLineBreak(RichTextLineBreak lineBreak)
        {
            ProcessElement(lineBreak);
        }
        #endregion //ChildElement
        #endregion //Overrides
    }
}
