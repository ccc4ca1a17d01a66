/*
 * Builds named-reference formulas in three ways: directly, by copying another, or by converting
 * the tokens of another single-target formula. Conversion clones each token and, when the source
 * belongs to a worksheet, rewrites it to 3D form, resetting the converter before every token and
 * after the last.
 */
using System;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.CalcEngine;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities;

namespace Infragistics.Reveal.Documents.Excel
{
	/// <summary>
	/// A class that represents the formula for a NamedReference.
	/// </summary>
	internal class NamedReferenceFormula : SingleTargetFormula
	{
		#region Constructor

		internal NamedReferenceFormula(byte creationCellReferenceModeEncoded, FormulaType type)
			: base(creationCellReferenceModeEncoded, type)
		{
		}

		/// <summary>
		/// Copy constructor behind Clone.
		/// </summary>
		internal NamedReferenceFormula(NamedReferenceFormula formula)
			: base(formula, false)
		{
		}

		/// <summary>
		/// Constructor that takes another SingleTargetFormula
		/// </summary>
		internal NamedReferenceFormula(SingleTargetFormula formula)
			: base((byte)formula.Workbook.CellReferenceMode, FormulaType.NamedReference)
		{
			FormulaContext context = new FormulaContext(formula.Workbook, formula);

			// Only formulas on a worksheet get 3D conversion; other formulas keep plain clones of
			// their tokens.
			To3DTokenConverter to3DConverter = formula.Sheet != null && SheetType.Worksheet == formula.Sheet.Type
				? To3DTokenConverter.Initialize( context )
				: null;

			FormulaToken[] infixList = new FormulaToken[formula.PostfixTokenList.Length];
			for ( int i = 0; i < infixList.Length; i++ )
			{
				FormulaToken token = formula.PostfixTokenList[i];

				// Cloning first keeps the source formula's tokens unmodified.
				token = token.Accept( CloneTokenVisitor.Instance );

				if ( null != to3DConverter )
				{
					// Reset so converter state never carries over between tokens.
					to3DConverter.Reset( );
					token = token.Accept( to3DConverter );
				}

				infixList[i] = token;
			}

			// Reset again after the last token has been visited.
			if ( null != to3DConverter )
				to3DConverter.Reset( );

			this.PostfixTokenList = infixList;
		}

		#endregion Constructor

		#region Clone
		internal override Formula Clone()
		{
			return new NamedReferenceFormula(this);
		}
		#endregion Clone

		internal override void RefreshInCalcNetwork()
		{
			RefBase target = this.TargetReference;

			// Casting to object forces reference equality, so the target is re-registered only
			// while it still holds this exact instance.
			if ( null != target && (object)target.Formula == (object)this )
				target.SetFormula( this, false, true, false );
		}
	}
}
