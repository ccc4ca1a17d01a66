/*
 * Carries the outcome of one parse step: the node built, the token index just after it, and any
 * error messages. A non-empty Errors list marks the step as failed.
 */
using System.Collections.Generic;
using System.Linq;

namespace Infragistics
{
    internal class FilterSyntaxParseResult
    {
        public FilterSyntaxParseResult()
        {
            // The list is created here so that initializers such as Errors = { v } add to it
            // instead of replacing it.
            this.Errors = new List<string>();
        }

        public bool HasErrors
        {
            get
            {
                return this.Errors.Count > 0;
            }
        }

        public string AllErrorsString
        {
            get
            {
                return string.Join("\r\n", this.Errors);
            }
        }

        public FilterSyntaxExpressionSyntax Result
        {
            get;
            set;
        }

        public int CurrPosition
        {
            get;
            set;
        }

        public List<string> Errors
        {
            get;
            set;
        }
    }
}
