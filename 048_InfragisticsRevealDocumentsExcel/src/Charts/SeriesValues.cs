using Infragistics.Reveal.Documents.Excel.CalcEngine;
using Infragistics.Reveal.Documents.Excel.ConditionalFormatting;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.CalcEngine;
using Infragistics.Reveal.Documents.Excel.Serialization;
using System.Collections.Generic;

namespace Infragistics.Reveal.Documents.Excel.Charts
{
    /// <summary>
	/// Defines the values for a series. 
	/// </summary>
	/// <seealso cref="Series.YValues"/>
    /// <seealso cref="Series.SecondaryCategories"/>
    /// <seealso cref="Series.ColorBy"/>
	public class SeriesValues : SeriesValuesBase
	{
        #region Member Variables

        internal readonly int[] _levels;

        /// <summary>
        /// True when the data points should be colored by the matching secondary category value
        /// rather than by their own numeric value.
        /// </summary>
        internal bool _colorBySecondaryCategoryValues;

        #endregion // Member Variables

        #region Constructors
        /// <summary>
		/// Initialzes a new instance of the SeriesValues class.
		/// </summary>
		/// <param name="values">Supplies the values for the series.</param>
		public SeriesValues(System.Collections.IEnumerable values)
            : base ( values )
		{
		}
        internal SeriesValues(Sheet sheet, SingleTargetFormula formula, object[] values, bool dummy)
            : base(sheet, formula, values, dummy)
        { }
		/// <summary>
		/// Initializes a new instance of the SeriesValues class.
		/// </summary>
		/// <param name="sheet">The sheet that will contain the cells being referred to in this instance.</param>
		/// <param name="sourceRange">The formula or cell reference that indicates the source of the values to be displayed in the series.</param>
		/// <param name="cellReferenceMode">Indicates how the cell references in <paramref name="sourceRange"/> are to be interpreted.  The default is <see cref="CellReferenceMode.A1"/>.</param>
		/// <param name="colorBy">Indicates whether to color the data points in this series by each data point's individual value, or by the responding secondary category's value.</param>
		public SeriesValues(Sheet sheet, string sourceRange, CellReferenceMode? cellReferenceMode = null, SeriesValuesColorBy colorBy = SeriesValuesColorBy.NumericalValue)
            : base ( sheet, sourceRange, cellReferenceMode )
		{
            // Any other colorBy choice keeps coloring by each point's numerical value.
            _colorBySecondaryCategoryValues = colorBy == SeriesValuesColorBy.SecondaryCategory;
		}
        
        internal static SeriesValues DeSerialize(Sheet sheet, SingleTargetFormula formula, object[] serializedValues)
        {
            Utilities.VerifyNotNull(sheet, "sheet");

            // A formula with no cached values still builds an instance, because the values can be
            // read from the cells. A plain list needs at least one value.
            if (formula == null && (serializedValues == null || serializedValues.Length == 0))
                return null;

            if (formula != null)
            {
                return new SeriesValues(sheet, formula, serializedValues, dummy: false);
            }

            return new SeriesValues(serializedValues);
        }

        #endregion // Constructors
        /// <summary>
        /// Returns the stored array itself, not a copy, together with the formula text. Callers
        /// that modify the result also modify this instance.
        /// </summary>
        internal object[] GetValues(out string formula, out int[] levels)
        {
            formula = (_formula != null) ? _formula.ToString() : null;
            levels = this._levels;

            return this._values;
        }
    }
}
