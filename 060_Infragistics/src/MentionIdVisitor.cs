/*
 * Collects the mention id string of every mention the editor-document visitor reaches into a new
 * list, reusing one cached visitor instance between calls.
 */
namespace Infragistics
{
    internal class MentionIdVisitor : RichTextEditorDocumentVisitor
    {
        #region Fields
        private static MentionIdVisitor _visitor;
        private CPList _mentionIds;
        #endregion //Fields

        /// <summary>
        /// A null document yields an empty list. The caller's list is attached only while the visit
        /// runs and detached afterwards, so the cached visitor keeps no reference to it.
        /// </summary>
        public static CPList GetMentionIds(RichTextEditorDocument document)
        {
            CPList list = new CPList();
            if (document != null)
            {
                var visitor = _visitor;
                if (visitor == null)
                {
                    visitor = new MentionIdVisitor();
                }
                visitor._mentionIds = list;
                visitor.VisitDocument(document);
                visitor._mentionIds = null;
                _visitor = visitor;
            }

            return list;
        }

        private MentionIdVisitor()
            : base(false)
        {

        }

        public override void VisitMention(CPJSONObject m)
        {
            string mentionId = m.ResolveStringForKey(RichTextEditorDocument.MentionIdKey);
            _mentionIds.Add(mentionId);
        }
    }
}
