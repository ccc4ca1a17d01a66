/*
 * Holds the parts shared by TableNode and SummarizationNode: the defines, projection, search
 * condition, sort list and an optional row limit, all set once in the constructor.
 */
namespace Infragistics.Reveal.Core.Query
{
    public abstract class BaseTableNode : QueryNode
    {
        public DefinesListNode DefinesList { get; private set; }
        public ProjectionNode Projection { get; private set; }
        public ExpressionNode SearchCondition { get; private set; }
        public SortSpecificationListNode SortSpecificationList { get; private set; }
        /// <summary>
        /// Limit is not a QueryNode, so the visitor never reaches it and the subclasses copy it
        /// unchanged on every rebuild.
        /// </summary>
        public int? Limit { get; private set; }

        protected BaseTableNode(DefinesListNode definesList, ProjectionNode projection,
            ExpressionNode searchCondition, SortSpecificationListNode sortSpecificationList, int? limit)
        {
            DefinesList = definesList;
            Projection = projection;
            SearchCondition = searchCondition;
            SortSpecificationList = sortSpecificationList;
            Limit = limit;
        }
    }
}
