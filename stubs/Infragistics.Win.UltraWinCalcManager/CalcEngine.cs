// Stand-in for Infragistics.Win.CalcEngine (IFormulaProvider, UltraCalcFunction): what the formula builder dialog
// edits a formula of.
using System.Collections.Generic;

namespace Infragistics.Win.CalcEngine
{
    /// <summary>Something that holds a formula: a control's calc settings or a grid column.</summary>
    public interface IFormulaProvider
    {
        string Formula { get; set; }

        /// <summary>The references that a formula of this provider may use, written as in a formula.</summary>
        IEnumerable<string> Operands { get; }
    }

    /// <summary>A function of the formula language (the builder's function-initializing event carries one).</summary>
    public abstract class UltraCalcFunction
    {
    }
}
