using System;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens;

namespace Infragistics.Reveal.Documents.Excel
{
    /// <summary>
    /// Converts tokens that are shared formulae (contain an anchor column or row not 
    /// in their containing formula's anchored range) into their shared (conditionally absolutized) form.
    /// </summary>
    /// <remarks>
    /// The visit methods update the addresses in the token according to the getSharedTokens value passed to Initialize and
    /// whether the token actually has relative addresses.
    /// If getSharedTokens is true, tokens with relative addresses are converted to their shared (offset) form. 
    /// Otherwise the same token is returned.
    /// If getSharedTokens is false, shared tokens are converted to their non-shared form. 
    /// Otherwise the same token is returned.
    /// </remarks>
    internal class SharedTokenConverter : FormulaTokenVisitor<FormulaToken>
    {
        #region Member variables

        /// <summary>
        /// One instance per thread is reused. Initialize overwrites the context and mode each time,
        /// so a returned converter must be used before the next Initialize call on the same thread.
        /// </summary>
        [ThreadStatic]
        static SharedTokenConverter _instance;
        bool _getSharedTokens;

        #endregion // Member variables

        #region Constructors

        private SharedTokenConverter()
        {
        }

        #endregion // Constructors

        #region Methods

        /// <summary>
        /// Tokens that are not references pass through unchanged.
        /// </summary>
        public override FormulaToken DefaultVisit(FormulaToken token)
        {
            //should never go here
            return token;
        }

        #region Area3DN

        /// <summary>
        /// Leaving the shared form resolves the offsets against the current context and produces a
        /// plain 3D area token.
        /// </summary>
        public override FormulaToken VisitArea3DNToken(Area3DNToken token)
        {
            //need to un-shared
            if (!_getSharedTokens)
                return new Area3DToken(token.WorksheetReference, token.CellAddressRange.ToAbsolute(this.Context, token.AreRelativeAddressesOffsets), token.TokenClass);

            return token;
        }

        #endregion // Area3DN

        #region Area3DToken

        public override FormulaToken VisitArea3DToken(Area3DToken token)
        {
            //need to shared it
            if (_getSharedTokens)
            {
                // Only ranges with at least one relative part become offset (N) tokens. Fully
                // absolute ranges are already position-independent and are returned as they are.
                if (token.CellAddressRange.HasRelativeAddresses)
                    return new Area3DNToken(token.WorksheetReference, token.CellAddressRange.ToOffset(this.Context), token.TokenClass);
            }

            return token;
        }

        #endregion // Area3DToken

        #region AreaN

        /// <summary>
        /// The same un-sharing as for Area3DN, but for areas without a sheet qualifier.
        /// </summary>
        public override FormulaToken VisitAreaNToken(AreaNToken token)
        {
            //need to un-shared
            if (!_getSharedTokens)
                return new AreaToken(token.CellAddressRange.ToAbsolute(this.Context, token.AreRelativeAddressesOffsets), token.TokenClass);

            return token;
        }

        #endregion // AreaN

        #region Area

        public override FormulaToken VisitAreaToken(AreaToken token)
        {
            //need to shared it
            if (_getSharedTokens)
            {
                // Ranges that are fully absolute stay as AreaToken because they have nothing to
                // offset.
                if (token.CellAddressRange.HasRelativeAddresses)
                    return new AreaNToken(token.CellAddressRange.ToOffset(this.Context), token.TokenClass);
            }

            return token;
        }

        #endregion // Area

        #region Ref3DN

        /// <summary>
        /// A single-cell offset is turned back into an absolute reference, keeping the worksheet
        /// reference.
        /// </summary>
        public override FormulaToken VisitRef3DNToken(Ref3DNToken token)
        {
            //need to un-shared
            if (!_getSharedTokens)
                return new Ref3DToken(token.WorksheetReference, token.CellAddress.ToAbsolute(this.Context, token.AreRelativeAddressesOffsets), token.TokenClass);

            return token;
        }

        #endregion // Ref3DN

        #region Ref3D

        public override FormulaToken VisitRef3DToken(Ref3DToken token)
        {
            //need to shared it
            if (_getSharedTokens)
            {
                // Only addresses with relative parts are converted, so calling this twice returns
                // the already-converted token.
                if (token.CellAddress.HasRelativeAddresses)
                    return new Ref3DNToken(token.WorksheetReference, token.CellAddress.ToOffset(this.Context), token.TokenClass);
            }

            return token;
        }

        #endregion // Ref3D

        #region RefN

        /// <summary>
        /// Un-sharing uses AreRelativeAddressesOffsets from the token itself, so tokens whose
        /// addresses are not offsets still resolve correctly.
        /// </summary>
        public override FormulaToken VisitRefNToken(RefNToken token)
        {
            //need to un-shared
            if (!_getSharedTokens)
                return new RefToken(token.CellAddress.ToAbsolute(this.Context, token.AreRelativeAddressesOffsets), token.TokenClass);

            return token;
        }

        #endregion // RefN

        #region Ref

        public override FormulaToken VisitRefToken(RefToken token)
        {
            //need to shared it
            if (_getSharedTokens)
            {
                if (token.CellAddress.HasRelativeAddresses)
                    return new RefNToken(token.CellAddress.ToOffset(this.Context), token.TokenClass);
            }

            return token;
        }

        #endregion // Ref

        /// <summary>
        /// If getSharedTokens is true, reference tokens are converted to their offset form; if
        /// false, offset tokens are converted back. Tokens already in the requested form come back
        /// as the same instance.
        /// </summary>
        public static SharedTokenConverter Initialize(FormulaContext context, bool getSharedTokens)
        {
            if (_instance == null)
                _instance = new SharedTokenConverter();

            _instance.Context = context;
            _instance._getSharedTokens = getSharedTokens;
            return _instance;
        }

        #endregion // Methods
    }
}
