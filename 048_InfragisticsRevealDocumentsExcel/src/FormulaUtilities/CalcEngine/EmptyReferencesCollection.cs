/*
 * Shared empty reference collection: the private constructor forces use of the single Instance,
 * and the enumerator yields nothing, so callers such as RefBase.Predecessors can enumerate without
 * null checks.
 */
using System.Collections;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.Excel.CalcEngine;

namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.CalcEngine
{
    internal class EmptyReferencesCollection : IExcelCalcReferenceCollectionEx
    {
        private EmptyReferencesCollection() { }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return this.GetEnumerator();
        }

        public IEnumerator<IExcelCalcReference> GetEnumerator()
        {
            yield break;
        }

        public static readonly EmptyReferencesCollection Instance = new EmptyReferencesCollection();
    }
}
