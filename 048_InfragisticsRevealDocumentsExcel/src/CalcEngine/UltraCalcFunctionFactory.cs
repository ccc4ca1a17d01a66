/*
 * Holds the calc functions available to formulas. Operators sit in a fixed 15-slot array reached
 * by UltraCalcOperatorFunction, and named functions sit in a case-insensitive dictionary. The
 * constructor fills the operator slots, adds the three reference operators xlintersect, xlrange
 * and xlunion, calls UltraCalcFunctionLoader.RegisterLoader, and then runs the static Loader
 * delegate if one is set, which can add further functions. Lookups go through the string indexer
 * or GetOperator, and more functions can be added later with Add or AddLibrary. Default is a
 * shared instance built when the type initializes.
 */
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Reflection;
using System;
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.CalcEngine;

namespace Infragistics.Reveal.Documents.Excel.CalcEngine
{
    internal class UltraCalcFunctionFactory : IEnumerable
    {
        /// <summary>
        /// Named functions are keyed by their lowercased name under a case-insensitive comparer; a
        /// later Add with the same name replaces the earlier entry.
        /// </summary>
        private Dictionary<string, ExcelCalcFunction> functions;
        private ExcelCalcFunction[] operators;

        public UltraCalcFunctionFactory()
        {
            // GetOperator indexes this array by the integer value of UltraCalcOperatorFunction, so
            // each slot must match that enum value. Values outside 0..14 throw
            // IndexOutOfRangeException.
            this.operators = new ExcelCalcFunction[15];
            this.operators[0] = new UltraCalcFunctionPlus();
            this.operators[1] = new UltraCalcFunctionMinus();
            this.operators[2] = new UltraCalcFunctionMultiply();
            this.operators[3] = new UltraCalcFunctionDivide();
            this.operators[4] = new UltraCalcFunctionEqual();
            this.operators[5] = new UltraCalcFunctionNE();
            this.operators[6] = new UltraCalcFunctionGE();
            this.operators[7] = new UltraCalcFunctionGT();
            this.operators[8] = new UltraCalcFunctionLE();
            this.operators[9] = new UltraCalcFunctionLT();
            this.operators[10] = new UltraCalcFunctionConcat();
            this.operators[11] = new UltraCalcFunctionExpon();
            this.operators[12] = new UltraCalcFunctionPercent();
            this.operators[13] = new UltraCalcFunctionUnaryMinus();
            this.operators[14] = new UltraCalcFunctionUnaryPlus();

            this.functions = new Dictionary<string, ExcelCalcFunction>(StringUtilities.StringComparerInvariantCultureIgnoreCase);

            // Add a few functions that are always supported
            this.Add(new UltraCalcFunctionXLIntersect());
            // These are registered before the loader runs, so a loaded function with the same name
            // replaces them.
            this.Add(new UltraCalcFunctionXLRange());
            this.Add(new UltraCalcFunctionXLUnion());

            // RegisterLoader runs before Loader is read, so a Loader assigned during that call is
            // used by this same construction.
            UltraCalcFunctionLoader.RegisterLoader();

            if (Loader != null)
                Loader(this);
        }

        /// <summary>
        /// Used to load some functions at the end of the constructor.
        /// </summary>
        internal static Action<UltraCalcFunctionFactory> Loader { get; set; }

        public ExcelCalcFunction this[string functionName]
        {
            get
            {
                // Null and unknown names both return null, and the lookup ignores case.
                if (functionName == null)
                    return null;

                ExcelCalcFunction function;
                this.functions.TryGetValue(functionName, out function);
                return function;
            }
        }

        public bool Add(ExcelCalcFunction function)
        {
            if (function == null)
                throw new ArgumentNullException();
            
            // A null Name becomes an empty string, which makes Add return false without storing
            // anything; only a null function throws.
            string name = GetFunctionName(function);
            if (name.Length == 0)
                return false;

            this.functions[name] = function;

            return true;
        }

        public bool AddLibrary(Assembly assembly)
        {
            if (assembly == null)
                return false;

            // Each concrete subclass of ExcelCalcFunction is created by full name with
            // Assembly.CreateInstance, which needs a public parameterless constructor. Any
            // instance that Add rejects is skipped without notice.
            foreach (Type type in assembly.GetTypes())
            {
                if (type.IsSubclassOf(typeof(ExcelCalcFunction)) && !type.IsAbstract)
                {
                    object functionObj = null;
                    if ((functionObj = assembly.CreateInstance(type.FullName)) != null)
                    {
                        ExcelCalcFunction function = functionObj as ExcelCalcFunction;
                        if (function != null)
                        {
                            this.Add(function);
                        }
                    }
                }
            }

            // Returns true for any non-null assembly, even when nothing was added.
            return true;
        }

        private string GetFunctionName(ExcelCalcFunction function)
        {
            string name = function.Name;
            if (name == null)
                return string.Empty;

            // Invariant lowercasing keeps the keys independent of the current culture.
            return name.ToLower(CultureInfo.InvariantCulture);
        }

        [System.Diagnostics.Conditional("DEBUG")]
        private void ValidateOperatorList()
        {
            for (int i = 0; i < this.operators.Length; i++)
            {
            }
        }

        public ExcelCalcFunction GetOperator(UltraCalcOperatorFunction operatorType)
        {
            int index = (int)operatorType;
            return this.operators[index];
        }

        #region System.Collections.IEnumerable Members

        /// <summary>
        /// Yields only the named functions; the operator array is not enumerated, and the order
        /// follows the dictionary.
        /// </summary>
        IEnumerator IEnumerable.GetEnumerator()
        {
            foreach (KeyValuePair<string, ExcelCalcFunction> kvp in this.functions)
                yield return kvp.Value;
        }

        #endregion // System.Collections.IEnumerable Members

        /// <summary>
        /// Because this instance is built during type initialization, a Loader assigned afterwards
        /// does not reach it.
        /// </summary>
        internal static readonly UltraCalcFunctionFactory Default = new UltraCalcFunctionFactory();
    }
}
