/*
 * Runs a query through an ordered chain of execution steps, and expands derived functions and
 * aggregations into simpler query expressions before the query is executed. StepsChainRunner hands
 * the query to one step at a time. Each step that wants the chain to continue calls back into the
 * runner's Run, possibly with a changed query. QueryRewriteStep walks the query tree with every
 * rewriter, repeating until a full walk changes nothing, and then passes the result on. Each
 * rewriter matches one kind of node and returns a whole new query with that node replaced, or null
 * when the node does not fit its pattern.
 */
using System.Collections.Generic;

namespace Infragistics.Reveal.Engine {
    using DashboardModel = Infragistics.ReportPlus.DashboardModel;
    using DataLayer = Infragistics.ReportPlus.DataLayer;

    /// <summary>
    /// One runner serves a single pass through the list. nextStepIndex only grows, so the same
    /// instance cannot restart the chain from the first step.
    /// </summary>
    internal class StepsChainRunner {
        private readonly List<object> steps;
        private int nextStepIndex = 0;

        internal StepsChainRunner(List<object> steps) {
            this.steps = steps;
        }

        public void Run(Core.IServiceLocator serviceLocator, Core.IQueryLoader queryLoader, Core.Query.BaseTableNode query,
            DashboardModel.BaseDataSource dataSource, DashboardModel.BaseDataSourceItem dataSourceItem,
            DataLayer.IDataLoader dataLoader, DataLayer.DataLayerSuccessBlock handler,
            DataLayer.DataLayerErrorBlock errorHandler) {
            // This is reached when the last step in the list calls Run again. The final step is
            // expected to end the chain instead of forwarding, as ConnectorInvokingExecutionStep
            // does.
            if (nextStepIndex >= steps.Count) {
                throw new System.Exception("No more steps to execute");
            }
            // Entries are stored as object and cast here, so a list item that is not an
            // IQueryExecutionStep throws InvalidCastException when its turn comes.
            IQueryExecutionStep step = (IQueryExecutionStep)steps[nextStepIndex];
            // The index advances before the step runs, so a step that calls chain.Run from inside
            // its own Run reaches the following step, not itself.
            nextStepIndex++;
            step.Run(this, serviceLocator, queryLoader, query, dataSource, dataSourceItem, dataLoader, handler, errorHandler);
        }
    }

    internal class QueryRewriteStep : IQueryExecutionStep {
        readonly CPList rewriters;
        public QueryRewriteStep(CPList rewriters) {
            this.rewriters = rewriters;
        }

        public void Run(StepsChainRunner chain, Core.IServiceLocator serviceLocator, Core.IQueryLoader queryLoader,
            Core.Query.BaseTableNode query, DashboardModel.BaseDataSource dataSource,
            DashboardModel.BaseDataSourceItem dataSourceItem, DataLayer.IDataLoader dataLoader,
            DataLayer.DataLayerSuccessBlock handler, DataLayer.DataLayerErrorBlock errorHandler) {
            Core.Query.BaseTableNode newQuery = query;
            bool rewritten;
            // A rewrite replaces the query being walked. The callback therefore returns false
            // after storing the new query, and the do-while starts a fresh walk over newQuery. The
            // loop ends only after a walk in which no rewriter returned a node, so every rewriter
            // must return null once its pattern is gone from the tree.
            do {
                rewritten = false;
                Core.Query.DFSVisitor.Visit(newQuery, (parentPath, node) => {
                // Rewriters are tried in list order, and the first non-null result wins for this
                // node.
                for (int i = 0; i < rewriters.Count; i++) {
                        var rewriter = (IQueryRewriter)rewriters[i];
                        Core.Query.BaseTableNode newNode = rewriter.Rewrite(serviceLocator, parentPath, node);
                        if (newNode != null) {
                            rewritten = true;
                            newQuery = newNode;
                            return false;
                        }
                    }
                    return true;
                });
            } while (rewritten);
            // Only the fully rewritten query is forwarded to the next step.
            chain.Run(serviceLocator, queryLoader, newQuery, dataSource, dataSourceItem, dataLoader, handler, errorHandler);
        }
    }

    /// <summary>
    /// Rewrites a Variance aggregation as the square of a StDev aggregation over the same
    /// expression. For example, a standard deviation of 3 yields 9.
    /// </summary>
    internal class VarianceToSquaredStdRewriter : IQueryRewriter {
        public Core.Query.BaseTableNode Rewrite(Core.IServiceLocator serviceLocator, List<object> path,
            Core.Query.QueryNode node) {
            if (node is Core.Query.AggregatedValueNode an && an.AggregationType == DashboardModel.DashboardAggregationType.Variance) {
                Core.Query.AggregatedValueNode aggregatingNode = (Core.Query.AggregatedValueNode)node;
                return node.QueryByReplacing(new Core.Query.PostAggregationExpressionNode(new Core.Query.NumericBinaryOperationNode(Core.Query.NumericOperator.Exponentiation,
                        new Core.Query.AggregatedValueNode(DashboardModel.DashboardAggregationType.StDev, aggregatingNode.AggregatedExpression),
                        new Core.Query.ConstantNode(2))), path);
            }
            return null;
        }
    }

    /// <summary>
    /// Turns CountNonEmpty into a Sum that adds 1 for each row whose expression is not null and 0
    /// otherwise. For the values 5, null and 7, the sum is 1 + 0 + 1 = 2.
    /// </summary>
    internal class CountNonEmptyRewriter : IQueryRewriter {
        public Core.Query.BaseTableNode Rewrite(Core.IServiceLocator serviceLocator, List<object> path,
            Core.Query.QueryNode node) {
            if (node is Core.Query.AggregatedValueNode an && an.AggregationType == DashboardModel.DashboardAggregationType.CountNonEmpty) {
                Core.Query.AggregatedValueNode aggregatingNode = (Core.Query.AggregatedValueNode)node;
                Core.Query.ExpressionNode newQuery = new Core.Query.AggregatedValueNode(DashboardModel.DashboardAggregationType.Sum,
                                new Core.Query.FunctionNode(Core.Functions.IF,
                                    new Core.Query.IsNullNode(aggregatingNode.AggregatedExpression),
                                    new Core.Query.ConstantNode(0),
                                    new Core.Query.ConstantNode(1)));
                return aggregatingNode.QueryByReplacing(newQuery, path);
            }
            return null;
        }
    }

    /// <summary>
    /// Expands a fiscal-year function into YEAR(date), plus 1 when the month is at or after the
    /// fiscal start month. With a start month of 7, a date in August 2023 gives 2023 + 1 = 2024,
    /// and one in March 2023 gives 2023. The formatted flag picks which function name is matched
    /// and whether the number is prefixed with "FY ", as in "FY 2024".
    /// </summary>
    internal class FYearRewriter : IQueryRewriter {
        readonly bool formatted;
        public FYearRewriter(bool formatted) {
            this.formatted = formatted;
        }

        public Core.Query.BaseTableNode Rewrite(Core.IServiceLocator serviceLocator, List<object> parentPath,
            Core.Query.QueryNode node) {
            string functionName = formatted ? Core.Functions.FYEAR : Core.Functions.FYEAR2;
            if (node is Core.Query.FunctionNode fn && fn.FunctionName == functionName) {
                // Parameters[0] is the date and Parameters[1] is the fiscal start month. A call
                // with fewer than two parameters throws here.
                Core.Query.ExpressionNode date = fn.Parameters[0];
                Core.Query.ExpressionNode fiscalMonthStart = fn.Parameters[1];
                Core.Query.ExpressionNode yearPart = new Core.Query.NumericBinaryOperationNode(Core.Query.NumericOperator.Addition,
                        new Core.Query.FunctionNode(Core.Functions.YEAR, date),
                        new Core.Query.FunctionNode(Core.Functions.IF,
                                new Core.Query.ComparisonNode(Core.Query.ComparisonOperator.GreaterThanOrEqual,
                                    new Core.Query.FunctionNode(Core.Functions.MONTH, date),
                                    fiscalMonthStart),
                                new Core.Query.ConstantNode(1),
                                new Core.Query.ConstantNode(0)
                            )
                        );
                if (formatted) {
                    return fn.QueryByReplacing(new Core.Query.StringConcatNode(new Core.Query.ConstantNode("FY "), yearPart), parentPath);
                } else {
                    return fn.QueryByReplacing(yearPart, parentPath);
                }
            }

            return null;
        }
    }

    /// <summary>
    /// Expands FMONTH2 into the month's position within the fiscal year, MOD(MONTH(date) - start +
    /// 12, 12) + 1. For start months 1 to 12, adding 12 keeps the MOD operand positive for months
    /// before the start month. With start 7, July gives (7 - 7 + 12) mod 12 + 1 = 1, and March
    /// gives (3 - 7 + 12) mod 12 + 1 = 9.
    /// </summary>
    internal class FMonthRewriter : IQueryRewriter {
        public Core.Query.BaseTableNode Rewrite(Core.IServiceLocator serviceLocator, List<object> parentPath,
            Core.Query.QueryNode node) {
            if (node is Core.Query.FunctionNode fn && fn.FunctionName == Core.Functions.FMONTH2) {
                Core.Query.ExpressionNode date = fn.Parameters[0];
                Core.Query.ExpressionNode fiscalMonthStart = fn.Parameters[1];
                Core.Query.ExpressionNode formula = new Core.Query.NumericBinaryOperationNode(
                            Core.Query.NumericOperator.Addition,
                            new Core.Query.FunctionNode(Core.Functions.MOD,
                                new Core.Query.NumericBinaryOperationNode(
                                    Core.Query.NumericOperator.Addition,
                                        new Core.Query.NumericBinaryOperationNode(
                                            Core.Query.NumericOperator.Subtraction,
                                                new Core.Query.FunctionNode(Core.Functions.MONTH, date),
                                                fiscalMonthStart
                                            ),
                                        new Core.Query.ConstantNode(12)
                                    ),
                                new Core.Query.ConstantNode(12)
                                ),
                            new Core.Query.ConstantNode(1)
                        );
                return fn.QueryByReplacing(formula, parentPath);
            }
            return null;
        }
    }

    /// <summary>
    /// Expands QUARTER into 1 + TRUNC((MONTH(date) - 1) / 3). Month 5 gives 1 + TRUNC(1.33) = 2,
    /// and month 12 gives 1 + TRUNC(3.67) = 4.
    /// </summary>
    internal class QuarterRewriter : IQueryRewriter {
        public Core.Query.BaseTableNode Rewrite(Core.IServiceLocator serviceLocator, List<object> parentPath,
            Core.Query.QueryNode node) {
            if (node is Core.Query.FunctionNode fn && fn.FunctionName == Core.Functions.QUARTER) {
                Core.Query.ExpressionNode date = fn.Parameters[0];
                Core.Query.ExpressionNode monthQuarter = MonthQuarterExpression(new Core.Query.FunctionNode(Core.Functions.MONTH, date));
                return fn.QueryByReplacing(monthQuarter, parentPath);
            }
            return null;
        }

        /// <summary>
        /// Shared by QuarterRewriter and FQuarterRewriter. It only wraps monthExpression, which
        /// should evaluate to a value from 1 to 12 for the result to fall in 1 to 4.
        /// </summary>
        internal static Core.Query.ExpressionNode MonthQuarterExpression(Core.Query.ExpressionNode monthExpression) {
            return new Core.Query.NumericBinaryOperationNode(
                Core.Query.NumericOperator.Addition,
                new Core.Query.ConstantNode(1),
                new Core.Query.FunctionNode(Core.Functions.TRUNC,
                    new Core.Query.NumericBinaryOperationNode(
                        Core.Query.NumericOperator.Division,
                        new Core.Query.NumericBinaryOperationNode(
                            Core.Query.NumericOperator.Subtraction,
                            monthExpression,
                            new Core.Query.ConstantNode(1)
                        ),
                        new Core.Query.ConstantNode(3)
                    )
                ));
        }
    }

    /// <summary>
    /// Builds the quarter from the fiscal month by emitting an FMONTH2 call. FMonthRewriter can
    /// expand that call on a later walk of the do-while loop; if no FMonthRewriter is in the same
    /// list, the FMONTH2 node stays in the query. With start month 7, March is fiscal month 9,
    /// which gives fiscal quarter 1 + TRUNC(8 / 3) = 3.
    /// </summary>
    internal class FQuarterRewriter : IQueryRewriter {
        public Core.Query.BaseTableNode Rewrite(Core.IServiceLocator serviceLocator, List<object> parentPath,
            Core.Query.QueryNode node) {
            if (node is Core.Query.FunctionNode fn && fn.FunctionName == Core.Functions.FQUARTER) {
                Core.Query.ExpressionNode date = fn.Parameters[0];
                Core.Query.ExpressionNode fiscalMonthStart = fn.Parameters[1];
                Core.Query.ExpressionNode monthQuarter = QuarterRewriter.MonthQuarterExpression(new Core.Query.FunctionNode(Core.Functions.FMONTH2, date, fiscalMonthStart));
                return fn.QueryByReplacing(monthQuarter, parentPath);
            }
            return null;
        }
    }

    /// <summary>
    /// Replaces CURRENTTIMEZONE with a constant holding UserTimeZone, read from the
    /// IRequestAttributes service. The locator must supply that service, or the property access
    /// throws.
    /// </summary>
    internal class CurrentTimeZoneRewriter : IQueryRewriter {
        public Core.Query.BaseTableNode Rewrite(Core.IServiceLocator serviceLocator, List<object> parentPath,
            Core.Query.QueryNode node) {
            if (node is Core.Query.FunctionNode fn && fn.FunctionName == Core.Functions.CURRENTTIMEZONE) {
                Core.IRequestAttributes attributes = (Core.IRequestAttributes)serviceLocator.GetService(typeof(Core.IRequestAttributes));
                return node.QueryByReplacing(new Core.Query.ConstantNode(attributes.UserTimeZone), parentPath);
            }
            return null;
        }
    }

    /// <summary>
    /// Replaces calls to the function called name with a constant produced by block.
    /// </summary>
    internal class FixedValueFunctionRewriter : IQueryRewriter {
        readonly string name;
        readonly Engine.ObjectExecutionBlock block;
        public FixedValueFunctionRewriter(string name, Engine.ObjectExecutionBlock block) {
            this.name = name;
            this.block = block;
        }

        public Core.Query.BaseTableNode Rewrite(Core.IServiceLocator serviceLocator, List<object> parentPath,
            Core.Query.QueryNode node) {
            if (node is Core.Query.FunctionNode fn && fn.FunctionName == name) {
                // The block runs once for each matching node. Two calls in one query therefore get
                // separate evaluations, and they receive different constants if the block's result
                // changes between calls.
                object result = block();
                return node.QueryByReplacing(new Core.Query.ConstantNode(result), parentPath);
            }
            return null;
        }
    }
}
