namespace Infragistics.Win.UltraWinSpreadsheet
{
	using Infragistics.Win.FormattedLinkLabel;

    /// <summary>
    /// Visitor, which visits nodes of FormattedText.
    /// </summary>
    internal class FormattedTextVisitor
    {
        /// <summary>
        /// Visits node of <see cref="NodeBase" /> type.
        /// </summary>
        /// <param name="node">The node.</param>
        protected internal virtual void VisitNode(NodeBase node)
        {
            // Dispatch checks NodeInline before NodeBlock; a node that is neither, including
            // NodeUnknown, is silently ignored because VisitNodeUnknown is never called from here.
            if (node is NodeInline)
                this.VisitNodeInline(node as NodeInline);
            else if (node is NodeBlock)
                this.VisitNodeBlock(node as NodeBlock);
        }

        /// <summary>
        /// Visits child nodes.
        /// </summary>
        /// <param name="node">The node.</param>
        protected virtual void VisitChildren(NodeBase node)
        {
            // Children are visited in document order, so the text offsets produced by subclasses
            // follow reading order.
            foreach (NodeBase child in node.ChildNodes)
                VisitNode(child);
        }

        #region Visit nodeInline

        /// <summary>
        /// Visits node of <see cref="NodeInline" /> type.
        /// </summary>
        /// <param name="nodeInline">The node.</param>
        protected virtual void VisitNodeInline(NodeInline nodeInline)
        {
            // Order of the type checks matters when node types derive from one another: the first
            // matching check wins, so a subtype must be tested before any base type it inherits
            // from.
            if (nodeInline is NodeAnchor)
                this.VisitNodeAnchor(nodeInline as NodeAnchor);
            else if (nodeInline is NodeBold)
                this.VisitNodeBold(nodeInline as NodeBold);
            else if (nodeInline is NodeBreakLine)
                this.VisitNodeBreakLine(nodeInline as NodeBreakLine);
            else if (nodeInline is NodeText)
                this.VisitNodeText(nodeInline as NodeText);
            else if (nodeInline is NodeItalics)
                this.VisitNodeItalics(nodeInline as NodeItalics);
            else if (nodeInline is NodeFont)
                this.VisitNodeFont(nodeInline as NodeFont);
            else if (nodeInline is NodeHR)
                this.VisitNodeHR(nodeInline as NodeHR);
            else if (nodeInline is NodeImage)
                this.VisitNodeImage(nodeInline as NodeImage);
            else if (nodeInline is NodeSpan)
                this.VisitNodeSpan(nodeInline as NodeSpan);
            else if (nodeInline is NodeUnderline)
                this.VisitNodeUnderline(nodeInline as NodeUnderline);
            else if (nodeInline is NodeStrikeout)
                this.VisitNodeStrikeout(nodeInline as NodeStrikeout);
            else if (nodeInline is NodeSubcript)
                this.VisitNodeSubcript(nodeInline as NodeSubcript);
            else if (nodeInline is NodeSuperscript)
                this.VisitNodeSuperscript(nodeInline as NodeSuperscript);
        }

        /// <summary>
        /// Visits node of <see cref="NodeAnchor" /> type.
        /// </summary>
        /// <param name="nodeAnchor">The node.</param>
        protected virtual void VisitNodeAnchor(NodeAnchor nodeAnchor)
        {
        }

        /// <summary>
        /// Visits node of <see cref="NodeBold" /> type.
        /// </summary>
        /// <param name="nodeBold">The node.</param>
        protected virtual void VisitNodeBold(NodeBold nodeBold)
        {
            // Formatting containers such as bold, italic, font, span, underline, strikeout,
            // subscript and superscript only recurse; their effect is picked up later when
            // appearance is resolved on the leaf nodes.
            this.VisitChildren(nodeBold);
        }

        /// <summary>
        /// Visits node of <see cref="NodeBreakLine" /> type.
        /// </summary>
        /// <param name="nodeBreakLine">The node.</param>
        protected virtual void VisitNodeBreakLine(NodeBreakLine nodeBreakLine)
        {
        }

        /// <summary>
        /// Visits node of <see cref="NodeText" /> type.
        /// </summary>
        /// <param name="nodeText">The node.</param>
        protected virtual void VisitNodeText(NodeText nodeText)
        {
            // Plain text nodes do nothing here; only NBSP and edit-space subtypes are dispatched
            // further, and those handlers are private and empty, so subclasses override
            // VisitNodeText instead.
            if (nodeText is NodeNBSP)
                this.VisitNodeNBSP(nodeText as NodeNBSP);
        }

        /// <summary>
        /// Visits node of <see cref="NodeNBSP" /> type.
        /// </summary>
        /// <param name="nodeNBSP">The node.</param>
        private void VisitNodeNBSP(NodeNBSP nodeNBSP)
        {
            if (nodeNBSP is NodeEditSpace)
                this.VisitNodeEditSpace(nodeNBSP as NodeEditSpace);
        }

        /// <summary>
        /// Visits node of <see cref="NodeEditSpace" /> type.
        /// </summary>
        /// <param name="nodeEditSpace">The node.</param>
        private void VisitNodeEditSpace(NodeEditSpace nodeEditSpace)
        {
        }

        /// <summary>
        /// Visits node of <see cref="NodeItalics" /> type.
        /// </summary>
        /// <param name="nodeItalics">The node.</param>
        protected virtual void VisitNodeItalics(NodeItalics nodeItalics)
        {
            this.VisitChildren(nodeItalics);
        }

        /// <summary>
        /// Visits node of <see cref="NodeFont" /> type.
        /// </summary>
        /// <param name="nodeFont">The node.</param>
        protected virtual void VisitNodeFont(NodeFont nodeFont)
        {
            this.VisitChildren(nodeFont);
        }

        /// <summary>
        /// Visits node of <see cref="NodeHR" /> type.
        /// </summary>
        /// <param name="nodeHR">The node.</param>
        protected virtual void VisitNodeHR(NodeHR nodeHR)
        {

        }

        /// <summary>
        /// Visits node of <see cref="NodeImage" /> type.
        /// </summary>
        /// <param name="nodeImage">The node.</param>
        protected virtual void VisitNodeImage(NodeImage nodeImage)
        {
        }

        /// <summary>
        /// Visits node of <see cref="NodeSpan" /> type.
        /// </summary>
        /// <param name="nodeSpan">The node.</param>
        protected virtual void VisitNodeSpan(NodeSpan nodeSpan)
        {
            this.VisitChildren(nodeSpan);
        }

        /// <summary>
        /// Visits node of <see cref="NodeUnderline" /> type.
        /// </summary>
        /// <param name="nodeUnderline">The node.</param>
        protected virtual void VisitNodeUnderline(NodeUnderline nodeUnderline)
        {
            this.VisitChildren(nodeUnderline);
        }

        /// <summary>
        /// Visits node of <see cref="NodeStrikeout" /> type.
        /// </summary>
        /// <param name="nodeStrikeout">The node.</param>
        protected virtual void VisitNodeStrikeout(NodeStrikeout nodeStrikeout)
        {
            this.VisitChildren(nodeStrikeout);
        }

        /// <summary>
        /// Visits node of <see cref="NodeSubcript" /> type.
        /// </summary>
        /// <param name="nodeSubcript">The node.</param>
        protected virtual void VisitNodeSubcript(NodeSubcript nodeSubcript)
        {
            this.VisitChildren(nodeSubcript);
        }

        /// <summary>
        /// Visits node of <see cref="NodeSuperscript" /> type.
        /// </summary>
        /// <param name="nodeSuperscript">The node.</param>
        protected virtual void VisitNodeSuperscript(NodeSuperscript nodeSuperscript)
        {
            this.VisitChildren(nodeSuperscript);
        }
        #endregion //Visit nodeInline

        #region Visit nodeBlock

        /// <summary>
        /// Visits node of <see cref="NodeBlock" /> type.
        /// </summary>
        /// <param name="nodeBlock">The node.</param>
        protected virtual void VisitNodeBlock(NodeBlock nodeBlock)
        {
            // Root and paragraph are the only blocks dispatched; any other block type is skipped
            // together with all of its children.
            if (nodeBlock is NodeParagraph)
                this.VisitNodeParagraph(nodeBlock as NodeParagraph);
            else if (nodeBlock is NodeRoot)
                this.VisitNodeRoot(nodeBlock as NodeRoot);
        }

        /// <summary>
        /// Visits node of <see cref="NodeParagraph" /> type.
        /// </summary>
        /// <param name="nodeParagraph">The node.</param>
        protected virtual void VisitNodeParagraph(NodeParagraph nodeParagraph)
        {
            this.VisitChildren(nodeParagraph);
        }

        /// <summary>
        /// Visits node of <see cref="NodeRoot" /> type.
        /// </summary>
        /// <param name="nodeRoot">The node.</param>
        protected virtual void VisitNodeRoot(NodeRoot nodeRoot)
        {
            this.VisitChildren(nodeRoot);
        }
        #endregion //Visit nodeBlock

        #region VisitNodeUnknown

        /// <summary>
        /// Visits a node that the application does not recognize. This node may have passed through
        /// but the control has not been changed to accomodate this type.
        /// </summary>
        /// <param name="unknownNode">The node to be visited.</param>
        protected virtual void VisitNodeUnknown(NodeUnknown unknownNode)
        {
        }
        #endregion //VisitNodeUnknown
    }
}
