namespace Infragistics
{
    /// <summary>
    /// Decides whether editor blocks carry anything beyond plain text; visiting stops at the first
    /// such element.
    /// </summary>
    internal class RichTextNeedsBlocksVisitor : RichTextEditorDocumentVisitor
    {
        #region Fields
        private static RichTextNeedsBlocksVisitor _visitor;
        private bool _needsBlocks;
        #endregion //Fields

        #region Private Constructors
        private RichTextNeedsBlocksVisitor()
            : base(false)
        {

        }
        #endregion //Private Constructors

        #region Methods
        /// <summary>
        /// Null or empty blocks need nothing. The shared visitor is reset each time because Cancel
        /// leaves it stopped.
        /// </summary>
        internal static bool NeedsBlocks(CPList blocks)
        {
            if (blocks == null || blocks.Count == 0)
            {
                return false;
            }

            if (_visitor == null)
            {
                _visitor = new RichTextNeedsBlocksVisitor();
            }
            _visitor.Reset();
            _visitor._needsBlocks = false;
            _visitor.VisitBlocks(blocks);
            return _visitor._needsBlocks;
        }

        /// <summary>
        /// Cancel stops the rest of the visit, since one match decides the result.
        /// </summary>
        private void DoesNeedBlocks()
        {
            Cancel();
            _needsBlocks = true;
        }
        #endregion //Methods

        #region Overrides
        public override void VisitMention(CPJSONObject m)
        {
            DoesNeedBlocks();
        }

        public override void VisitHorizontalRule(CPJSONObject hr)
        {
            DoesNeedBlocks();
        }

        public override void VisitImage(CPJSONObject i)
        {
            DoesNeedBlocks();
        }

        public override void VisitLineBreak(CPJSONObject lb)
        {
            DoesNeedBlocks();
        }

        public override void VisitLink(CPJSONObject l)
        {
            DoesNeedBlocks();
        }
        #region Paragraph
        public override void VisitParagraph(CPJSONObject p, ParagraphStyle style)
        {
            //blocks are needed if we have any paragraph that has style other than normal
            //or has any alignment other than left, or has indent in it
            string align = p.ResolveStringForKey(RichTextEditorDocument.AlignKey);
            // These checks return before children are visited, because a match has already
            // cancelled the visit.
            if (style != ParagraphStyle.NormalText)
            {
                DoesNeedBlocks();
                return;
            }
            
             if (!CPStringUtility.IsNullOrEmpty(align) &&
                RichTextEditorDocument.AlignLeft != align)
            {
                DoesNeedBlocks();
                return;
            }

            if (p.ResolveIntegerForKey(RichTextEditorDocument.IndentKey) > 0)
            {
                DoesNeedBlocks();
                return;
            }
            
            
            base.VisitParagraph(p, style);
        }
        #endregion //paragraph

        #region Run
        public override void VisitRun(CPJSONObject r)
        {
            //blocks are needed if any run has special formatting
            var bold = r.ResolveBoolForKey(RichTextEditorDocument.BoldKey);
            var italic = r.ResolveBoolForKey(RichTextEditorDocument.ItalicKey);
            var underline = r.ResolveBoolForKey(RichTextEditorDocument.UnderlineKey);
            var strikethrough = r.ResolveBoolForKey(RichTextEditorDocument.StrikeThroughKey);

            if (bold || italic || underline || strikethrough)
            {
                DoesNeedBlocks();
            }
            else
            {
                string size = r.ResolveStringForKey(RichTextEditorDocument.SizeKey);
                //null and medium can be treated the same
                if (!CPStringUtility.IsNullOrEmpty(size) &&
                    RichTextEditorDocument.FontSizeMedium != size)
                {
                    DoesNeedBlocks();
                }
                else
                {
                    var fc = r.ResolveStringForKey(RichTextEditorDocument.ForeColorKey);
                    var bc = r.ResolveStringForKey(RichTextEditorDocument.BackColorKey);
                    //because of theming, we cannot just ignore color,
                    //we should track it to be able to parse the RTF that is being entered
                    //we could be running with another theme that has different colors being used, so 
                    //just assume that we need blocks
                    if (!CPStringUtility.IsNullOrEmpty(fc) ||
                        !CPStringUtility.IsNullOrEmpty(bc))
                    {
                        DoesNeedBlocks();
                    }
                }
            }

            base.VisitRun(r);
        }
        #endregion //Run

        #region Lists
        public override void VisitNumberList(CPJSONObject li)
        {
            DoesNeedBlocks();
        }

        public override void VisitBulletList(CPJSONObject li)
        {
            DoesNeedBlocks();
        }
        #endregion //Lists
        #endregion //Overrides
    }
}
