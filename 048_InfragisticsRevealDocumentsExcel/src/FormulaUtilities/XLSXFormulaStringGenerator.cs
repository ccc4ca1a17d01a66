/*
 * Turns a formula into text for an XLSX file. It reuses one generator per thread, which Initialize
 * prepares with a new A1-mode context that uses the invariant culture. Function names may gain an
 * add-in or future-function prefix. Built-in defined names scoped to a worksheet are written as
 * the sheet reference followed by an "_xlnm." name, and the output has no leading equals sign.
 * Reset clears the reference-string info before the base reset.
 */
using System;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens;
using Infragistics.Reveal.Documents.Excel.Serialization;
using System.Globalization;

namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities
{
    // This class is used to convert a formula into a human readable string form in the context of an XLSX file.
    internal class XLSXFormulaStringGenerator : FormulaStringGenerator
    {
        #region Member Variables

        /// <summary>
        /// Put in front of add-in function names that are not marked as newer-format-only.
        /// </summary>
        public const string AddInFunctionNamePrefix = "_xll.";
        /// <summary>
        /// Put in front of names whose function is flagged as needing the future-function prefix.
        /// </summary>
        public const string FutureFunctionNamePrefix = "_xlfn.";

        /// <summary>
        /// Each thread gets its own instance, which is created once and reused. Every Initialize
        /// call overwrites its state.
        /// </summary>
        [ThreadStatic]
        private static XLSXFormulaStringGenerator _instance;

        private GetFormulaStringInfo _getReferenceStringContext;
        #endregion  // Member Variables

        #region Constructor

        private XLSXFormulaStringGenerator()
        {
        }

        #endregion  // Constructor

        #region Base class overrides

        #region CreateFunctionNameStackItem

        /// <summary>
        /// Add-in functions get the add-in prefix unless they are newer-format-only, in which case
        /// they get the future-function prefix when flagged; non-add-ins get the future-function
        /// prefix when flagged.
        /// </summary>
        protected override string CreateFunctionNameStackItem(IFunctionToken token, string functionName)
        {
            // Only FunctionOperator tokens can be prefixed. Other function tokens keep the name
            // they were given.
            var tok = token as FunctionOperator;
            if (tok != null)
            {
                // For example, an add-in not marked newer-format-only becomes "_xll.NAME". If it
                // is so marked and flagged for the prefix it becomes "_xlfn.NAME", and if it is
                // marked but not flagged it is left unchanged.
                if(tok.Function.IsAddIn && tok.Function.IsExcel2007OnlyFunction == false)
                    functionName = AddInFunctionNamePrefix + functionName;
                else if (tok.Function.NeedsFutureFunctionPrefix)
                    functionName = FutureFunctionNamePrefix + functionName;
            }

            return functionName;
        }

        #endregion  // CreateFunctionNameStackItem

        protected override string EvaluateFunctionToken(IFunctionToken token, string functionName, string[] arguments)
        {
            Function func = token.Function;

            if (func != null)
            {
                // When the flag is set, the name is rebuilt from the function's own Name, which
                // replaces the incoming functionName. Otherwise the incoming name is passed
                // through.
                if (func.NeedsFutureFunctionPrefix)
                    functionName = CreateFunctionNameStackItem(token, func.Name);
            }

            return base.EvaluateFunctionToken(token, functionName, arguments);
        }

        #region GetTokenString

        protected override string GetTokenString(FormulaToken token)
        {
            NameToken nameToken = token as NameToken;
            if (nameToken != null)
            {
                // We want to display the Built-In differently than other Defined Names
                NamedReferenceBase nameRef = nameToken.NamedReference;
                // Only built-in names whose scope is a Worksheet get the special form. Other names
                // fall through to the token's own ToString.
                if (nameRef != null && nameRef.IsBuiltIn)
                {
                    Worksheet sheet = nameRef.Scope as Worksheet;
                    if (sheet != null)
                        return Utilities.CreateReferenceString(null, sheet.Name) + "_xlnm." + nameRef.Name;
                }
            }

            // This uses the context and reference-string info stored by Initialize.
            return token.ToString(Context, _getReferenceStringContext);
        }

        #endregion  // GetTokenString

        #endregion  // Base class overrides
        
        #region Methods

        #region Initialize

        public static XLSXFormulaStringGenerator Initialize(Formula formula, GetFormulaStringInfo getReferenceStringContext)
        {
            if (_instance == null)
                _instance = new XLSXFormulaStringGenerator();

            _instance._getReferenceStringContext = getReferenceStringContext;

            // The context is always A1 mode with the invariant culture, whatever settings the
            // caller's workbook uses.
            FormulaContext context = new FormulaContext(formula, CellReferenceMode.A1, CultureInfo.InvariantCulture);
            FormulaStringGenerator.InitializeHelper(_instance, context, false);

            return _instance;
        }

        #endregion // Initialize

        #region Reset

        public override void Reset()
        {
            // Cleared so the per-thread instance does not keep the last caller's reference info.
            _getReferenceStringContext = null;

            base.Reset();
        }

        #endregion  // Reset

        #region ShouldIncludeEqualsSign

        /// <summary>
        /// XLSX formula text is written without the leading "=".
        /// </summary>
        protected override bool ShouldIncludeEqualsSign { get { return false; } }

        #endregion  // ShouldIncludeEqualsSign
        
        #endregion  // Methods
    }
}
