/*
 * Builds a formula token for a defined name that belongs to a specific workbook and worksheet. The
 * constructor picks the workbook: the context's current workbook when no file name is given, a
 * matching external workbook when one is registered, or otherwise a new unconnected workbook
 * reference. It then takes the worksheet from that workbook and sets the name's scope from it.
 * When the context has a workbook, it connects the token afterwards. The stored worksheet
 * reference decides equivalence, externality and scope reference, and the token class selects the
 * token code.
 */
namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens {
    using Infragistics.Reveal.Documents.Excel;
    using Infragistics.Reveal.Documents.Excel.Serialization;
    using System;

    internal class NameXToken : NameToken
    {
        /// <summary>
        /// Worksheet the name is resolved against. The WorksheetReference property can replace it
        /// after construction.
        /// </summary>
        private WorksheetReference worksheetReference;

        public NameXToken(TokenClass tokenClass, bool validateName = true) : base(tokenClass, validateName)
        {
        }
        public NameXToken(string workbookFileName, string worksheetName, string name, FormulaContext context, NameType type, bool validateName = true) : this(TokenClass.Reference, validateName)
        {
            // Created first because its scope is assigned from the worksheet reference further
            // down.
            base.NamedReference = new NamedReferenceUnconnected(name, context.Format, type, validateName);
            WorkbookReferenceBase base2 = null;
            if (context.Workbook != null)
            {
                // A null file name means the name lives in the context's own workbook.
                if (workbookFileName == null)
                {
                    base2 = context.Workbook.CurrentWorkbookReference;
                }
                else if (((context.Workbook.ExternalWorkbooks != null) && context.Workbook.ExternalWorkbooks.TryGetValue(workbookFileName, out WorkbookReferenceBase base3)) && (base3 != null))
                {
                    base2 = base3;
                }
            }
            // Reached when the context has no workbook, or when the file name is not found among
            // the external workbooks or maps to a null entry.
            if (base2 == null)
            {
                base2 = new WorkbookReferenceUnconnected(workbookFileName, type == NameType.OleObject);
            }
            this.worksheetReference = base2.GetWorksheetReference(worksheetName);
            base.NamedReference.ScopeInternal = this.worksheetReference.NamedReferenceScope;
            if (context.Workbook != null)
            {
                // Runs last, once the worksheet and scope are set; without a workbook the token
                // stays unconnected.
                Infragistics.Reveal.Documents.Excel.Formula.ConnectReferencesVisitor.ConnectNameXToken(context, this);
            }
        }

        public override void Accept(FormulaTokenVisitor visitor)
        {
            visitor.VisitNameXToken(this);
        }

        public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor)
        {
            return visitor.VisitNameXToken(this);
        }

        public override TResult Accept<TArgument, TResult>(FormulaTokenVisitor<TArgument, TResult> visitor, TArgument argument)
        {
            return visitor.VisitNameXToken(this, argument);
        }

        public override bool Is3DReference =>
            true;

        /// <summary>
        /// The cast runs only after the base check passes, and the static Equals also handles a
        /// null worksheet reference on either side.
        /// </summary>
        public override bool IsEquivalentTo(FormulaContext sourceContext, FormulaToken comparisonToken, FormulaContext comparisonContext) => 
            (base.IsEquivalentTo(sourceContext, comparisonToken, comparisonContext) && Equals(this.worksheetReference, ((NameXToken) comparisonToken).worksheetReference));

        public override bool IsExternalReference =>
            this.worksheetReference.IsExternal;

        public override object ScopeReference =>
            this.worksheetReference.NamedReferenceScope;

        public override Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens.Token Token
        {
            get
            {
                // Reference maps to NameXR, Array maps to NameXA, and any other class falls
                // through to NameXV.
                switch (base.TokenClass)
                {
                    case TokenClass.Reference:
                        return Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens.Token.NameXR;

                    case TokenClass.Array:
                        return Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens.Token.NameXA;
                }
                return Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens.Token.NameXV;
            }
        }

        /// <summary>
        /// The context is not used; the text comes entirely from the named reference.
        /// </summary>
        public override string ToString(FormulaContext context, GetFormulaStringInfo getFormulaStringInfo) => 
            base.NamedReference.ToString(getFormulaStringInfo, true);

        public override WorksheetReference WorksheetReference
        {
            get => 
                this.worksheetReference;
            set => 
                (this.worksheetReference = value);
        }
    }
}
