/*
 * Reports whether a RichTextDocument has content, meaning non-empty run text, an image or a
 * horizontal rule, or whether it has any list item. It walks the document's blocks with one cached
 * visitor whose flags are cleared before every walk.
 */
namespace Infragistics
{
    internal class RichTextHasContentVisitor : RichTextElementTreeVisitor
    {
        #region Fields
        private bool _hasContent;
        private bool _hasListItems;
        private static RichTextHasContentVisitor _visitor;
        #endregion //Fields

        #region Methods
        public static bool GetHasContent(RichTextDocument doc)
        {
            return DoVisitImpl(doc, 
                v => { return ((RichTextHasContentVisitor)v)._hasContent; });
        }

        /// <summary>
        /// A null document gives false. Both flags are reset, the blocks are visited, and getResult
        /// reads whichever flag the caller asked for.
        /// </summary>
        public static bool DoVisitImpl(RichTextDocument doc, 
            BoolForObjectBlock getResult)
        {
            if (doc == null)
            {
                return false;
            }

            if (_visitor == null)
            {
                _visitor = new RichTextHasContentVisitor();
            }

            _visitor._hasContent = false;
            _visitor._hasListItems = false;

            doc.Blocks.Accept(_visitor);
            return getResult(_visitor);
        }

        public static bool HasListItems(RichTextDocument doc)
        {
            return DoVisitImpl(doc,
                v => { return ((RichTextHasContentVisitor)v)._hasListItems; });
        }
        #endregion //Methods

        #region Overrides
        public override void VisitInlineImage(RichTextInlineImage image)
        {
            _hasContent = true;
        }

        public override void VisitHorizontalRule(RichTextHorizontalRule horizontalRule)
        {
            _hasContent = true;
        }

        /// <summary>
        /// The visit continues into the item's blocks, so content inside list items also counts as
        /// content.
        /// </summary>
        public override void VisitListItem(RichTextListItem item)
        {
            _hasListItems = true;
            base.VisitListItem(item);
        }

        public override void VisitRun(RichTextRun run)
        {
            // A run whose text is null or empty does not count as content.
            if (!CPStringUtility.IsNullOrEmpty(run.Text))
            {
                _hasContent = true;
            }
        }
        #endregion //Overrides

    }
}
