/*
 * Feeds function arguments to a per-number callback, flattening references, array groups and
 * arrays into single values and turning each into a double according to CalcArgumentFlags.
 * AddValues supplies the arguments, AddValue walks each one recursively, AddArrayValues scans
 * arrays, and AddSimpleValue converts or skips one value. A null return means success; otherwise
 * the first error value is returned at once, and numbers already passed to the callback stay
 * passed. The source of each value (direct, array or reference) is carried down so flags can treat
 * cell and array contents differently from literal arguments.
 */
using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.CalcEngine;
using System;
using System.Collections.Generic;


namespace Infragistics.Reveal.Documents.Excel.CalcEngine
{
    internal class CalcArgumentHelper
    {
        /// <summary>
        /// Scans row by row (every column of row 0, then row 1) and stops at the first error; an
        /// empty array returns null without calling the action.
        /// </summary>
        private static ExcelCalcValue AddArrayValues(ArrayProxy rangeValue, CalcArgumentSource arrayType, CalcArgumentFlags flags, Action<double> action)
        {
            int rows = rangeValue.GetLength(0);
            int cols = rangeValue.GetLength(1);
            for (int r = 0; r < rows; r++)
            {
                for (int c = 0; c < cols; c++)
                {
                    var arg = rangeValue[r, c];
                    var error = AddValue(arg, arrayType, flags, action);
                    if (error != null)
                        return error;
                }
            }
            return null;
        }

        /// <summary>
        /// Routes one argument by shape; source only matters when the value reaches AddSimpleValue,
        /// because every reference or array found here replaces it with Reference or Array.
        /// </summary>
        internal static ExcelCalcValue AddValue(ExcelCalcValue arg, CalcArgumentSource source, CalcArgumentFlags flags, Action<double> action)
        {
            // With SkipEmptyReferences, even array-valued references are walked cell by cell, so
            // each cell arrives tagged Reference and the null check below can skip it.
            if (arg.IsReference && ((flags & CalcArgumentFlags.SkipEmptyReferences) != 0 || !(arg.IsArray || arg.IsArrayGroup)))
            {
                var reference = arg.ToReference();
                if (reference.IsEnumerable)
                {
                    foreach (var item in reference.References)
                    {
                        // The column and row flags pick which kind of hiding counts;
                        // SkipHiddenCells alone checks neither.
                        if ((flags & CalcArgumentFlags.SkipHiddenCells) != 0 && ExcelCalcFunction.IsHidden(item, (flags & CalcArgumentFlags.SkipHiddenColumns) != 0, (flags & CalcArgumentFlags.SkipHiddenRows) != 0))
                            continue;

                        // Cells whose formula calls SUBTOTAL are left out when SkipSubtotals is
                        // set.
                        if ((flags & CalcArgumentFlags.SkipSubtotals) != 0 && ExcelCalcFunction.UsesSubtotals(item))
                            continue;

                        var error = AddValue(item.Value, CalcArgumentSource.Reference, flags, action);
                        if (error != null)
                            return error;
                    }
                    return null;
                }
                else
                {
                    if ((flags & CalcArgumentFlags.SkipHiddenCells) != 0 && ExcelCalcFunction.IsHidden(reference, (flags & CalcArgumentFlags.SkipHiddenColumns) != 0, (flags & CalcArgumentFlags.SkipHiddenRows) != 0))
                        return null;

                    if ((flags & CalcArgumentFlags.SkipSubtotals) != 0 && ExcelCalcFunction.UsesSubtotals(reference))
                        return null;

                    return AddValue(reference.Value, CalcArgumentSource.Reference, flags, action);
                }
            }
            else if (arg.IsArrayGroup)
            {
                var list = arg.ToArrayProxyGroup();
                // An array that came from a reference keeps the Reference source, so the IgnoreRef
                // flags still apply to its elements.
                var arrayType = arg.IsReference ? CalcArgumentSource.Reference : CalcArgumentSource.Array;
                for (int i = 0; i < list.Length; i++)
                {
                    var error = AddArrayValues(list[i], arrayType, flags, action);
                    if (error != null)
                        return error;
                }
                return null;
            }
            else if (arg.IsArray)
            {
                return AddArrayValues(arg.ToArrayProxy(), arg.IsReference ? CalcArgumentSource.Reference : CalcArgumentSource.Array, flags, action);
            }
            else
            {
                return AddSimpleValue(arg, source, flags, action);
            }
        }

        private static ExcelCalcValue AddSimpleValue(ExcelCalcValue arg, CalcArgumentSource source, CalcArgumentFlags flags, Action<double> action)
        {
            if (arg.IsString)
            {
                if (source == CalcArgumentSource.Array && (flags & CalcArgumentFlags.IgnoreArrayString) != 0)
                    return null;
                else if (source == CalcArgumentSource.Reference && (flags & CalcArgumentFlags.IgnoreRefString) != 0)
                    return null;

                double result;
                // This check comes before parsing, so with TreatIndirectStringsAsZero a cell
                // holding "5" adds 0, while a literal "5" adds 5.
                if (source != CalcArgumentSource.Direct && (flags & CalcArgumentFlags.TreatIndirectStringsAsZero) != 0)
                    action(0);
                else if (arg.ToDouble(out result))
                    action(result);
                else if ((flags & CalcArgumentFlags.IgnoreErrors) == 0)
                {
                    // Reached only for an unparseable string with IgnoreErrors off; with
                    // IgnoreErrors on, the string is dropped without calling the action.
                    if ((flags & CalcArgumentFlags.TreatErrorsAsZero) != 0)
                        action(0);
                    else
                        return new ExcelCalcValue(new ExcelCalcErrorValue(ExcelCalcErrorCode.Value));
                }
            }
            else if (arg.IsNull)
            {
                // Nulls add 0 only when TreatNullAsZero is set, and never for a reference cell
                // under SkipEmptyReferences; otherwise they are skipped.
                if ((flags & CalcArgumentFlags.SkipEmptyReferences) == 0 || source != CalcArgumentSource.Reference)
                {
                    if ((flags & CalcArgumentFlags.TreatNullAsZero) != 0)
                    {
                        action(0);
                    }
                }
            }
            else if (arg.IsBoolean)
            {
                // IgnoreRefBoolean covers both reference and array sources; IgnoreArrayBoolean
                // covers arrays only. A direct TRUE always adds 1.
                if ((flags & CalcArgumentFlags.IgnoreRefBoolean) != 0 && source != CalcArgumentSource.Direct)
                    return null;
                else if ((flags & CalcArgumentFlags.IgnoreArrayBoolean) != 0 && source == CalcArgumentSource.Array)
                    return null;

                action((arg.ToBoolean()) ? 1 : 0);
            }
            else if (arg.IsError)
            {
                // An error value is skipped with IgnoreErrors, becomes 0 with TreatErrorsAsZero,
                // and is otherwise returned, which stops the whole walk.
                if ((flags & CalcArgumentFlags.IgnoreErrors) == 0)
                {
                    if ((flags & CalcArgumentFlags.TreatErrorsAsZero) != 0)
                        action(0);
                    else
                        return new ExcelCalcValue(arg.ToErrorValue());
                }
            }
            else
            {
                // Any other value, such as a number, is converted directly.
                action(arg.ToDouble());
            }

            return null;
        }


        /// <summary>
        /// Treats every list item as a direct argument, in list order.
        /// </summary>
        internal static ExcelCalcValue AddValues(IList<ExcelCalcValue> values, CalcArgumentFlags flags, Action<double> action)
        {
            int count = values.Count;
            for (int i = 0; i < count; i++)
            {
                ExcelCalcValue arg = values[i];
                var error = AddValue(arg, CalcArgumentSource.Direct, flags, action);
                if (error != null)
                    return error;
            }
            return null;
        }

        /// <summary>
        /// Pops the arguments off the stack, consuming them.
        /// </summary>
        internal static ExcelCalcValue AddValues(ExcelCalcNumberStack numberStack, int argumentCount, CalcArgumentFlags flags, Action<double> action)
        {
            var values = CalcFunctionUtilities.GetValueList(argumentCount);
            try
            {
                for (int i = 0; i < argumentCount; i++)
                    values.Add(numberStack.Pop());

                // Pops return the last argument first, so for arguments A, B, C the list is [C, B,
                // A]; i = 1 reads values[2], which is A, restoring the original order.
                for (int i = 1; i <= argumentCount; i++)
                {
                    ExcelCalcValue arg = values[argumentCount - i];
                    var error = AddValue(arg, CalcArgumentSource.Direct, flags, action);
                    if (error != null)
                        return error;
                }
                return null;
            }
            finally
            {
                // Returns the pooled list even when an error return or an exception leaves the
                // loop early.
                CalcFunctionUtilities.CacheValueList(values);
            }
        }
    }
}
