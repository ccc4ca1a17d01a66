/*
 * Turns single-sheet cell and area tokens into 3D tokens that name the context's worksheet,
 * keeping each address as is and keeping offset (N) tokens in offset form. Callers must get the
 * visitor from Initialize before visiting, since that sets both the formula context and the
 * worksheet used for every new token. Any other token kind reaches DefaultVisit and comes back
 * unchanged.
 */
using System;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens;
using Infragistics.Reveal.Documents.Excel.Serialization;

namespace Infragistics.Reveal.Documents.Excel
{
    #region To3DTokenConverter

    class To3DTokenConverter : FormulaTokenVisitor<FormulaToken>
    {
        #region Member variables

        /// <summary>
        /// Each thread gets its own reused instance, so threads never share the Context and
        /// worksheet that Initialize stores; a second Initialize on the same thread replaces them.
        /// </summary>
        [ThreadStatic]
        static To3DTokenConverter _instance;

        WorksheetReference _worksheet;

        #endregion // Member variables

        #region Constructors

        private To3DTokenConverter()
        {
        }

        #endregion // Constructors

        #region Methods

        #region DefaultVisit

        public override FormulaToken DefaultVisit(FormulaToken token)
        {
            //should never go here
            return token;
        }

        #endregion // DefaultVisit

        #region AreaNToken

        public override FormulaToken VisitAreaNToken(AreaNToken token)
        {
            // An offset-form area stays an offset-form 3D area; its range is passed through
            // without resolving the offsets.
            return new Area3DNToken(_worksheet, token.CellAddressRange, token.TokenClass);
        }

        #endregion // AreaNToken

        #region AreaToken

        public override FormulaToken VisitAreaToken(AreaToken token)
        {
            return new Area3DToken(_worksheet, token.CellAddressRange, token.TokenClass);
        }

        #endregion // AreaToken    

        #region RefNToken

        public override FormulaToken VisitRefNToken(RefNToken token)
        {
            return new Ref3DNToken(_worksheet, token.CellAddress, token.TokenClass);
        }

        #endregion // RefNToken

        #region RefToken

        public override FormulaToken VisitRefToken(RefToken token)
        {
            return new Ref3DToken(_worksheet, token.CellAddress, token.TokenClass);
        }

        #endregion // RefToken

        public static To3DTokenConverter Initialize(FormulaContext context)
        {
            if (_instance == null)
                _instance = new To3DTokenConverter();

            _instance.Context = context;
            // Resolved once per Initialize from the worksheet's index, then attached to every
            // token converted until the next call.
            _instance._worksheet = context.Workbook.CurrentWorkbookReference.GetWorksheetReference(context.Worksheet.Index);
            return _instance;
        }

        #endregion // Methods
    } 
    #endregion // To3DTokenConverter
}
