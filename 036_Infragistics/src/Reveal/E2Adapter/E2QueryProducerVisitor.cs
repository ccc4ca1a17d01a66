/*
 * Converts a parsed dataset expression into the query model's ExpressionNode tree. The base
 * visitor hands over each dataset node, and operands are popped from a shared stack. Each override
 * builds its node and stores it in LastNode, which the caller reads after Visit returns. Nested
 * Visit calls overwrite LastNode, so each override copies it into a local before visiting the next
 * operand. Returning "ok" signals success, while null reports an unsupported operator.
 */
using Infragistics.Reveal.Core.Query;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Api.Dataset;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.Providers.Db.Connectors;
using Infragistics.ReportPlus.DataLayer.Json;
using System;
using Infragistics.ReportPlus.DataLayer.Api.Json;

namespace Infragistics.Reveal.E2Adapter
{
    public class E2QueryProducerVisitor : BaseSqlDatasetQueryVisitor
    {
        /// <summary>
        /// An optional hook that maps a field name to a ready-made expression node; when it is
        /// absent, plain FieldReferenceNode instances are built.
        /// </summary>
        private readonly ObjectForObjectBlock fieldReferenceResolver;
        private const string OK = "ok";

        public E2QueryProducerVisitor(IDataLayerContext context) : base(context)
        {
        }

        public E2QueryProducerVisitor(IDataLayerContext context, ObjectForObjectBlock fieldReferenceResolver) : this(context)
        {
            this.fieldReferenceResolver = fieldReferenceResolver;
        }

        /// <summary>
        /// The result slot shared by all overrides; it is valid only right after a Visit call,
        /// because the next call replaces it.
        /// </summary>
        public ExpressionNode LastNode { get; private set; }

        protected override string VisitBinaryOperation(DatasetQueryBinaryOperationNode node,
            System.Collections.Generic.Stack<object> stack, DataLayerErrorBlock errorHandler) {
            // operand1 comes from the first pop and operand2 from the second, and every node below
            // takes operand2 as its first argument. For example, if the stack pops b and then a,
            // "-" yields a subtraction with a first and b second.
            Visit((DatasetQueryNode)stack.Pop(), stack, errorHandler);
            var operand1 = LastNode;
            Visit((DatasetQueryNode)stack.Pop(), stack, errorHandler);
            var operand2 = LastNode;

            // Both spellings of each comparison are accepted, such as "=>" as well as ">=", and
            // "&" becomes string concatenation.
            switch (node.Operation) {
                case "=":
                case "==":
                    LastNode = new ComparisonNode(ComparisonOperator.Equals, operand2, operand1);
                    break;
                case ">":
                    LastNode = new ComparisonNode(ComparisonOperator.GreaterThan, operand2, operand1);
                    break;
                case "<":
                    LastNode = new ComparisonNode(ComparisonOperator.LessThan, operand2, operand1);
                    break;
                case ">=":
                case "=>":
                    LastNode = new ComparisonNode(ComparisonOperator.GreaterThanOrEqual, operand2, operand1);
                    break;
                case "<=":
                case "=<":
                    LastNode = new ComparisonNode(ComparisonOperator.LessThanOrEqual, operand2, operand1);
                    break;
                case "!=":
                case "<>":
                    LastNode = new ComparisonNode(ComparisonOperator.NotEquals, operand2, operand1);
                    break;

                case "-":
                    LastNode = new NumericBinaryOperationNode(NumericOperator.Subtraction, operand2, operand1);
                    break;
                case "+":
                    LastNode = new NumericBinaryOperationNode(NumericOperator.Addition, operand2, operand1);
                    break;
                case "^":
                    LastNode = new NumericBinaryOperationNode(NumericOperator.Exponentiation, operand2, operand1);
                    break;
                case "*":
                    LastNode = new NumericBinaryOperationNode(NumericOperator.Multiplication, operand2, operand1);
                    break;
                case "/":
                    LastNode = new NumericBinaryOperationNode(NumericOperator.Division, operand2, operand1);
                    break;

                case "&":
                    LastNode = new StringConcatNode(operand2, operand1);
                    break;

                // An unknown operator returns null while LastNode still holds the second operand,
                // so callers must check the result before reading LastNode.
                default: return null;
            }

            return OK;
        }

        protected override string VisitFieldReference(DatasetQueryFieldReferenceNode node,
            System.Collections.Generic.Stack<object> stack, DataLayerErrorBlock errorHandler) {
            // The resolver receives only the field name, and its result is cast to ExpressionNode,
            // so it must return one.
            if (fieldReferenceResolver != null) {
                LastNode = (ExpressionNode) fieldReferenceResolver(node.FieldName);
            } else {
                LastNode = new FieldReferenceNode(node.FieldName);
            }

            return OK;
        }

        protected override string VisitAggregation(DatasetQueryAggregationNode node,
            System.Collections.Generic.Stack<object> stack, DataLayerErrorBlock errorHandler) {
            // An aggregation takes exactly one operand, which is popped and visited first; the
            // function name is used as given, unlike in VisitFunction.
            Visit((DatasetQueryNode) stack.Pop(), stack, errorHandler);
            var operands = new System.Collections.Generic.List<ExpressionNode>();
            operands.Add(LastNode);
            LastNode = new FunctionNode(node.Function, operands);
            return OK;
        }

        protected override string VisitConstant(DatasetQueryConstantNode node,
            System.Collections.Generic.Stack<object> stack, DataLayerErrorBlock errorHandler) {
            LastNode = new ConstantNode(node.Value);
            return OK;
        }

        protected override string VisitUnaryOperation(DatasetQueryUnaryOperationNode node,
            System.Collections.Generic.Stack<object> stack, DataLayerErrorBlock errorHandler) {
            Visit((DatasetQueryNode) stack.Pop(), stack, errorHandler);
            var operand = LastNode;

            // Only unary minus and plus are mapped; any other operator returns null with LastNode
            // left as the operand.
            switch (node.Operation) {
                case "-":
                    LastNode = new NumericUnaryOperationNode(operand, NumericUnaryOperator.Minus);
                    break;
                case "+":
                    LastNode = new NumericUnaryOperationNode(operand, NumericUnaryOperator.Plus);
                    break;
                default: return null;
            }

            return OK;
        }

        protected override string VisitFunction(DatasetQueryFunctionNode node,
            System.Collections.Generic.Stack<object> stack, DataLayerErrorBlock errorHandler) {
            var parameters = new System.Collections.Generic.List<ExpressionNode>();
            // Pops ParameterCount operands and inserts each one at the front, so the last one
            // popped becomes the first argument; popping c, b, a yields (a, b, c). A count of zero
            // gives an empty list.
            for (var i = 0; i < node.ParameterCount; i++) {
                Visit((DatasetQueryNode) stack.Pop(), stack, errorHandler);
                parameters.Insert(0, LastNode);
            }

            // The name is upper-cased with the invariant culture, so "sum" and "Sum" both become
            // "SUM".
            LastNode = new FunctionNode(node.FunctionName.ToUpperInvariant(), parameters);

            return OK;
        }
    }
}
