/*
 * Defines the syntax-tree nodes the filter parser builds: literals, null, parenthesised groups,
 * binary operations, member paths and method calls. Each node holds its parts in settable
 * properties, which the parser fills through object initializers. Each node implements Accept by
 * calling the one visitor method for its own kind, so a visitor receives the concrete type without
 * casts. Children are typed as the abstract base, so any node can sit in any child slot.
 */
using System;

namespace Infragistics
{
    internal abstract class FilterSyntaxExpressionSyntax
    {
        protected FilterSyntaxExpressionSyntax()
        {
        }

        /// <summary>
        /// Each subclass calls only its own Visit method and does not walk its children, so
        /// descending into them is left to the visitor.
        /// </summary>
        public abstract void Accept(FilterSyntaxVisitor visitor);
    }

    internal class FilterSyntaxPrimitiveValueExpressionSyntax : FilterSyntaxExpressionSyntax
    {
        public FilterSyntaxTokenType ValueType
        {
            get;
            set;
        }

        public object Value
        {
            get;
            set;
        }

        public override void Accept(FilterSyntaxVisitor visitor)
        {
            visitor.VisitPrimitiveValueExpression(this);
        }
    }

    internal class FilterSyntaxNullExpressionSyntax : FilterSyntaxExpressionSyntax
    {
        public FilterSyntaxTokenType ValueType
        {
            get;
            set;
        }

        public object Value
        {
            get;
            set;
        }

        public override void Accept(FilterSyntaxVisitor visitor)
        {
            visitor.VisitNullExpression(this);
        }
    }

    internal class FilterSyntaxParenthesisExpressionSyntax : FilterSyntaxExpressionSyntax
    {
        public FilterSyntaxExpressionSyntax Expression
        {
            get;
            set;
        }

        public override void Accept(FilterSyntaxVisitor visitor)
        {
            visitor.VisitParenthesisExpression(this);
        }
    }

    internal class FilterSyntaxBinaryOperatorExpressionSyntax : FilterSyntaxExpressionSyntax
    {
        public FilterSyntaxTokenType Operation
        {
            get;
            set;
        }

        public FilterSyntaxExpressionSyntax Left
        {
            get;
            set;
        }

        public FilterSyntaxExpressionSyntax Right
        {
            get;
            set;
        }

        public override void Accept(FilterSyntaxVisitor visitor)
        {
            visitor.VisitBinaryOperatorExpression(this);
        }
    }

    internal class FilterSyntaxMemberExpressionSyntax : FilterSyntaxExpressionSyntax
    {
        public FilterSyntaxExpressionSyntax Member
        {
            get;
            set;
        }

        /// <summary>
        /// The parser nests paths to the right, so a/b/c has Member a and a SubMember node holding
        /// b/c.
        /// </summary>
        public FilterSyntaxExpressionSyntax SubMember
        {
            get;
            set;
        }

        public override void Accept(FilterSyntaxVisitor visitor)
        {
            visitor.VisitMemberExpression(this);
        }
    }

    internal class FilterSyntaxMethodCallExpressionSyntax : FilterSyntaxExpressionSyntax
    {
        /// <summary>
        /// This is the expression parsed before the open paren, such as the node for the function
        /// name.
        /// </summary>
        public FilterSyntaxExpressionSyntax Method
        {
            get;
            set;
        }

        /// <summary>
        /// For a call with no arguments this is an empty array, not null.
        /// </summary>
        public FilterSyntaxExpressionSyntax[] Arguments
        {
            get;
            set;
        }

        public override void Accept(FilterSyntaxVisitor visitor)
        {
            visitor.VisitMethodCallExpression(this);
        }
    }
}
