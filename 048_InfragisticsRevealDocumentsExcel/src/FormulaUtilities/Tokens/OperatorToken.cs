namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    using System;
    using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
    using Infragistics.Reveal.Documents.Excel.Serialization;

    /// <summary>
    /// Represents the base class for tokens that represent an operator.
    /// </summary>
    internal abstract class OperatorToken : FormulaToken
    {
        /// <summary>
        /// The constant value 0.
        /// </summary>
        protected const int Precendence0 = 0;   // No [MS12] entry with this precedence.
        /// <summary>
        /// The constant value 1.
        /// </summary>
        protected const int Precendence1 = 1;   // Reference operators.
        /// <summary>
        /// The constant value 2.
        /// </summary>
        protected const int Precendence2 = 2;   // The unary + and - operators.
        /// <summary>
        /// The constant value 3.
        /// </summary>
        protected const int Precendence3 = 3;   // The % (Percent) operator.
        /// <summary>
        /// The constant value 4.
        /// </summary>
        protected const int Precendence4 = 4;   // The ^ operator.
        /// <summary>
        /// The constant value 5.
        /// </summary>
        protected const int Precendence5 = 5;   // Both * and / operators.
        /// <summary>
        /// The constant value 6.
        /// </summary>
        protected const int Precendence6 = 6;   // Both + and - operators.
        /// <summary>
        /// The constant value 7.
        /// </summary>
        protected const int Precendence7 = 7;   // The & operator.
        /// <summary>
        /// The constant value 8.
        /// </summary>
        protected const int Precendence8 = 8;   // Comparison operators.

        /// <summary>
        /// Gets the precedence of token.
        /// </summary>
        public abstract int Precedence { get; }

        /// <summary>
        /// Gets an indication of if the operator exhibits right associativety. Returns false if not overriden. For instance exponentiation is right associative.
        /// </summary>
        public virtual bool IsRightAssociative { get { return false; } }

        /// <summary>
        /// The precedence constants above run from 0 to 8, and a lower number binds tighter. For
        /// example, ^ at 4 is evaluated before * at 5.
        /// </summary>
        public OperatorToken(TokenClass tokenClass)
            : base(tokenClass)
        {
        }
    }
}
