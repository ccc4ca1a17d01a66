/*
 * Formula token that marks a cell inside a data table and holds the address of the table's source
 * cell. When the context's worksheet is known and the resolved address is valid, it is written out
 * as that data table's display formula. Otherwise it is written as a placeholder naming the source
 * address. Visitors reach it through the three Accept overloads, which dispatch to VisitTblToken.
 */
using System;
using Infragistics.Reveal.Documents.Excel.Serialization;

namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
internal class TblToken : SpecialFormulaToken
{
    private CellAddress cellAddress;

    public TblToken()
        : base(TokenClass.Control)
    {
    }

    /// <summary>
    /// Builds the address from row and column, with both flags of the CellAddress constructor set
    /// to false.
    /// </summary>
    public TblToken(short firstColumn, int firstRow)
        : this(new CellAddress(firstRow, false, firstColumn, false))
    {
    }

    public TblToken(CellAddress cellAddress)
        : this()
    {
        this.cellAddress = cellAddress;
    }

    public override Token Token
    {
        get { return Token.Tbl; }
    }

    public CellAddress CellAddress
    {
        get { return this.cellAddress; }
        set { this.cellAddress = value; }
    }

    public override bool IsCellReference
    {
        get { return true; }
    }

    public override void Accept(FormulaTokenVisitor visitor)
    {
        visitor.VisitTblToken(this);
    }

    public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor)
    {
        return visitor.VisitTblToken(this);
    }

    public override TResult Accept<TArgument, TResult>(FormulaTokenVisitor<TArgument, TResult> visitor, TArgument argument)
    {
        return visitor.VisitTblToken(this, argument);
    }

    #region Methods

    public override string ToString(FormulaContext context, GetFormulaStringInfo getFormulaStringInfo)
    {
        // The stored address is resolved against the context first; the table is looked up only
        // for a valid result on a known worksheet.
        WorksheetCellAddress address = this.cellAddress.ToAbsoluteAddress(context, false, true);
        if (context.Worksheet != null && address.IsValid)
        {
            WorksheetRow row = context.Worksheet.Rows[address.RowIndex];
            WorksheetDataTable dataTable = row.GetCellAssociatedDataTableInternal(address.ColumnIndex);
            return dataTable.GetDisplayFormula();
        }

        return "<Data Table Interior, Source: " + this.cellAddress.ToString(context, false) + ">";
    }

    public override bool IsEquivalentTo(FormulaContext sourceContext, FormulaToken comparisonToken, FormulaContext comparisonContext)
    {
        if (!base.IsEquivalentTo(sourceContext, comparisonToken, comparisonContext))
            return false;

		// Equal addresses on different worksheets point to different tables, so the worksheets
		// must match as well.
		if (sourceContext.Worksheet != comparisonContext.Worksheet)
			return false;

        // The cast assumes that the base comparison has passed only for a token of this same type.
        TblToken t = (TblToken)comparisonToken;
        return this.cellAddress.Equals(t.cellAddress);
    }

    #endregion // Methods
}

}
