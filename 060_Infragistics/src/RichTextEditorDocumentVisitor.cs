/*
 * Walks the nested block dictionaries of a RichTextEditorDocument depth first and calls a virtual
 * Visit method for each recognised block or inline, so subclasses override only the hooks they
 * need. Control runs from VisitDocument through VisitBlocks into one shared loop, VisitItems,
 * which dispatches on the "t" tag. Paragraphs, links, mentions, lists and list items recurse back
 * into that loop for their children. One reusable CPJSONObject is rebound to each dictionary
 * before its hook runs, and a cancel flag and a list-depth counter are shared across the whole
 * walk, cleared together by Reset.
 */
using System;
using System.Collections.Generic;


namespace Infragistics
{
	/// <summary>
	/// Provides a base implementation for visiting the blocks of a <see cref="RichTextEditorDocument"/>.
    /// </summary>
    /// <remarks>
    /// By default, visits each block in forward order unless constructed to iterate backwards.
    /// </remarks>
    internal class RichTextEditorDocumentVisitor : IRichTextEditorDocumentVisitor
    {
        #region Members
        /// <summary>
        /// One wrapper is reused for every visited item, so a CPJSONObject handed to a Visit method
        /// is rebound as soon as a nested item is visited; a value needed after visiting children
        /// must be read first or rely on the restore at the end of VisitItems.
        /// </summary>
        private CPJSONObject _tempBlock;
        private bool _iterateBackwards;
        #endregion //Members

        #region Constructor
        /// <summary>
        /// The direction is fixed for the instance and applies at every nesting level, so a
        /// backwards visitor sees the last block first and, within it, the last inline first.
        /// </summary>
        protected RichTextEditorDocumentVisitor(bool iterateBackwards)
        {
            _iterateBackwards = iterateBackwards;
            _tempBlock = new CPJSONObject();
        }
        #endregion //Constructor

        #region Interface to be used by implementors of this class

        #region Control
        /// <summary>
        /// Instructs this visitor to stop visiting anymore blocks.
        /// </summary>
        protected void Cancel()
        {
            // Every VisitItems loop checks the flag before each item, so once it is set the
            // current loop and all enclosing loops stop without visiting further items; it stays
            // set until Reset.
            _isCancelled = true;
        }

        protected bool IsCancelled { get { return _isCancelled; } }
        private bool _isCancelled = false;
        #endregion Control

        #region Resetting

        /// <summary>
        /// Clears both pieces of walk state so the same instance can start another walk; without
        /// it, an earlier Cancel would make the next walk visit nothing.
        /// </summary>
        protected void Reset()
        {
            _isCancelled = false;
            _listDepth = 0;
        }
        #endregion // Resetting

        #endregion // Interface to be used by implementors of this class

        #region Visitation order control 
        /// <summary>
        /// Initiates visitation starting at the given document
        /// </summary>
        /// <param name="document"></param>
        protected virtual void VisitDocument(RichTextEditorDocument document)
        {
            if (document == null)
                return;

            // A null document is ignored; otherwise only the blocks are walked, and the plain text
            // is never read.
            this.VisitBlocks(document.Blocks);
        }

        /// <summary>
        /// Visits a list of blocks
        /// </summary>
        /// <param name="blocks"></param>
        protected virtual void VisitBlocks(CPList blocks)
        {
            VisitItems(blocks, 1/*ListBlocks*/);
        }

        // Must be public for reflection to work!
        public virtual void VisitHorizontalRule(CPJSONObject hr)
        {
        }

        public virtual void VisitParagraph(CPJSONObject p, ParagraphStyle style)
        {
            CPList inlines = RichTextDocumentUtilities.GetListForKey(p, RichTextEditorDocument.InlinesKey);
            this.VisitInlines(inlines);
        }

        public virtual void VisitInlines(CPList inlines)
        {
            VisitItems(inlines, 0 /*ListInlines*/);
        }

        // Note, don't join this with the other ProcessList because there is no collection 
        // that will be common between Block lists, Inline lists, and ListItem lists
        private const int ListInlines = 0;
        private const int ListBlocks = 1;
        private const int ListListItems = 2;

        /// <summary>
        /// One shared loop serves the three item kinds named by the constants above. Callers pass
        /// the raw number, and any other number loops over the items without visiting any.
        /// </summary>
        private void VisitItems(CPList items, int itemType)
        {
            // Nothing to process
            if (items == null || (items as List<object>).Count == 0)
            {
                // An empty or null list returns here, before the parent is saved or the wrapper is
                // touched.
                return;
            }

            // Protect against the block changing out from under this visitor.
            Dictionary<string, object> safeStart = this._tempBlock.JSONObject;

            #region Iterate from back to front
            // Before looping, the wrapper's current dictionary, the parent item, is saved; each
            // item then rebinds the wrapper, and the restore after the loop puts the parent back,
            // so a VisitParagraph override that calls the base method still sees its paragraph
            // afterwards. Example: for a paragraph with one run, ProcessBlock binds the paragraph,
            // VisitInlines binds the run for VisitRun, then the restore rebinds the paragraph.
            if (this._iterateBackwards)
            {
                for (int i = (items as List<object>).Count - 1; i >= 0; i--)
                {
                    if (_isCancelled)
                    {
                        // It breaks rather than returns, so the wrapper restore below still runs.
                        break;
                    }

                    Dictionary<string, object> block = ((items as List<object>))[i] as Dictionary<string, object>;

                    if (itemType == 0 /*ListInlines*/)
                    {
                        this.ProcessInline(block);
                    }
                    else if (itemType == 1 /*ListBlocks*/)
                    {
                        this.ProcessBlock(block);
                    }
                    else if (itemType == 2 /*ListListItems*/)
                    {
                        // List items carry no type tag, so they are bound and handed to
                        // VisitListItem directly instead of going through a dispatch method.
                        this._tempBlock.SetJSON(block);
                        this.VisitListItem(this._tempBlock);
                    }
                }
            }
            #endregion //Iterate from back to front
            #region Iterate
            else
            {
                for (int i = 0; i < (items as List<object>).Count; i++)
                {
                    if (_isCancelled)
                    {
                        break;
                    }

                    Dictionary<string, object> block = (items as List<object>)[i] as Dictionary<string, object>;
                    if (itemType == 0 /*ListInlines*/)
                    {
                        this.ProcessInline(block);                    
                    }
                    else if (itemType == 1 /*ListBlocks*/)
                    {
                        this.ProcessBlock(block);                                    
                    }
                    else if (itemType == 2 /*ListListItems*/)
                    {
                        this._tempBlock.SetJSON(block);
                        this.VisitListItem(this._tempBlock);
                    }
                }
            }
            #endregion //Iterate
            
            // Reset the internal object back to what it was since a call to 'this.ProcessBlock' (for example)
            // could update its internal block and break the iteration.
            this._tempBlock.SetJSON(safeStart);
        }

        private void ProcessBlock(Dictionary<string, object> block)
        {
            this._tempBlock.SetJSON(block);
            // Dispatch compares the "t" tag with ==, which compares string contents. A block with
            // a missing or unknown tag, inline tags included, is skipped without calling any hook.
            string type = this._tempBlock.ResolveStringForKey(RichTextEditorDocument.TypeKey);
            if (type == RichTextEditorDocument.TypeParagraph)
            {
                VisitParagraph(this._tempBlock, ParagraphStyle.Paragraph);
                return;
            }
            else if (type == RichTextEditorDocument.TypeHeading1)
            {
                VisitParagraph(this._tempBlock, ParagraphStyle.Heading1);
                return;
            }
            else if (type == RichTextEditorDocument.TypeHeading2)
            {
                VisitParagraph(this._tempBlock, ParagraphStyle.Heading2);
                return;
            }
            else if (type == RichTextEditorDocument.TypeHeading3)
            {
                VisitParagraph(this._tempBlock, ParagraphStyle.Heading3);
                return;
            }
            else if (type == RichTextEditorDocument.TypeMonospace)
            {
                VisitParagraph(this._tempBlock, ParagraphStyle.Monospaced);
                return;
            }
            else if (type == RichTextEditorDocument.TypeHorizontalRule)
            {
                VisitHorizontalRule(this._tempBlock);
                return;
            }
            else if (type == RichTextEditorDocument.TypeNumberList)
            {
                // Depth rises only around the list hook: it is 1 while a top-level list and its
                // items are visited, 2 inside a list nested in a list item, and it drops back
                // after the list. DefaultNumberListStyle and DefaultBulletListStyle read it.
                this._listDepth++;
                VisitNumberList(this._tempBlock);
                this._listDepth--;
            }
            else if (type == RichTextEditorDocument.TypeBulletList)
            {
                this._listDepth++;
                VisitBulletList(this._tempBlock);
                this._listDepth--;
            }
        }

        private void ProcessInline(Dictionary<string, object> json)
        {
            // Make sure we clear this.
            this._tempBlock.SetJSON(json);
            
            // The same tag-based dispatch applies to inlines; paragraph or list tags found among
            // inlines, and unknown tags, are ignored.
            string type = this._tempBlock.ResolveStringForKey(RichTextEditorDocument.TypeKey);
            
            if (type == RichTextEditorDocument.TypeRun)
            {
                VisitRun(this._tempBlock);
                return;
            }
            else if (type == RichTextEditorDocument.TypeLineBreak)
            {
                VisitLineBreak(this._tempBlock);
                return;
            }
            // The following are groupings of inline elements into a single unit

            else if (type == RichTextEditorDocument.TypeLink)
            {
                VisitLink(this._tempBlock);
                return;
            }
            else if (type == RichTextEditorDocument.TypeMention)
            {
                VisitMention(this._tempBlock);
                return;
            }
            else if (type == RichTextEditorDocument.TypeImage)
            {
                VisitImage(this._tempBlock);
                return;
            }
        }

        public virtual void VisitRun(CPJSONObject r)
        {
        }

        public virtual void VisitLineBreak(CPJSONObject lb)
        {
        }

        /// <summary>
        /// Links and mentions are groups of inlines under "c"; an override that does not call the
        /// base method skips those children entirely.
        /// </summary>
        public virtual void VisitLink(CPJSONObject l)
        {
            // Visit sub-inlines
            CPList children = RichTextDocumentUtilities.GetListForKey(l, RichTextEditorDocument.InlinesKey);
            VisitInlines(children);
        }

        public virtual void VisitMention(CPJSONObject m)
        {
            CPList children = RichTextDocumentUtilities.GetListForKey(m, RichTextEditorDocument.InlinesKey);
            VisitInlines(children);
        }

        public virtual void VisitImage(CPJSONObject i)
        {
        }

        /// <summary>
        /// A list item's children under "c" are whole blocks, so paragraphs and nested lists inside
        /// an item go back through ProcessBlock, which is how list depth grows.
        /// </summary>
        public virtual void VisitListItem(CPJSONObject li)
        {
            CPList blocks = RichTextDocumentUtilities.GetListForKey(li, RichTextEditorDocument.ListItemBlocksKey);
            VisitBlocks(blocks);
        }

        protected virtual void VisitListItems(CPList items)
        {
            VisitItems(items, 2/*ListListItems*/);
        }

        private int _listDepth;

        protected RichTextListStyle DefaultNumberListStyle
        {
            get
            {
                // It cycles every three levels: depth 1 gives Decimal, 2 LowerAlpha, 3 LowerRoman,
                // and 4 Decimal again. Outside any list the depth is 0, and (0 - 1) % 3 is -1 in
                // C#, which matches no case and gives Decimal.
                switch ((_listDepth - 1) % 3)
                {
                    case 2:
                        return RichTextListStyle.LowerRoman;
                    case 1:
                        return RichTextListStyle.LowerAlpha;
                }

                return RichTextListStyle.Decimal;
            }
        }

        protected RichTextListStyle DefaultBulletListStyle
        {
            get
            {
                // Bullets follow the same cycle: depth 1 Disc, 2 Circle, 3 Square; depth 0 also
                // gives Disc.
                switch ((_listDepth - 1) % 3)
                {
                    case 2:
                        return RichTextListStyle.Square;
                    case 1:
                        return RichTextListStyle.Circle;
                }

                return RichTextListStyle.Disc;
            }
        }

        /// <summary>
        /// Maps a stored style code back to the enum by exact, case-sensitive match, so "a" is
        /// LowerAlpha and "A" is UpperAlpha; a null, empty or unknown code returns defaultStyle,
        /// which callers can take from the depth-based properties.
        /// </summary>
        protected static RichTextListStyle ToListStyle(string style, RichTextListStyle defaultStyle)
        {
            if (!CPStringUtility.IsNullOrEmpty(style))
            {
                if (RichTextEditorDocument.ListStyleDecimal == style)
                {
                    return RichTextListStyle.Decimal;
                }
                if (RichTextEditorDocument.ListStyleDisc == style)
                {
                    return RichTextListStyle.Disc;
                }
                if (RichTextEditorDocument.ListStyleCircle == style)
                {
                    return RichTextListStyle.Circle;
                }
                if (RichTextEditorDocument.ListStyleSquare == style)
                {
                    return RichTextListStyle.Square;
                }
                if (RichTextEditorDocument.ListStyleLowerAlpha == style)
                {
                    return RichTextListStyle.LowerAlpha;
                }
                if (RichTextEditorDocument.ListStyleUpperAlpha == style)
                {
                    return RichTextListStyle.UpperAlpha;
                }
                if (RichTextEditorDocument.ListStyleLowerRoman == style)
                {
                    return RichTextListStyle.LowerRoman;
                }
                if (RichTextEditorDocument.ListStyleUpperRoman == style)
                {
                    return RichTextListStyle.UpperRoman;
                }
            }

            return defaultStyle;
        }

        public virtual void VisitNumberList(CPJSONObject li)
        {
            // Number and bullet lists read their items from the same "c" key and share the same
            // walk; they differ only in which hook is called.
            CPList items = RichTextDocumentUtilities.GetListForKey(li, RichTextEditorDocument.ListItemsKey);
            VisitListItems(items);
        }

        public virtual void VisitBulletList(CPJSONObject li)
        {
            CPList items = RichTextDocumentUtilities.GetListForKey(li, RichTextEditorDocument.ListItemsKey);
            VisitListItems(items);
        }
        #endregion //Visitation order control
    }
}
