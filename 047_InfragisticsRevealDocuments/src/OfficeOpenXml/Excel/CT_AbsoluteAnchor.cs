namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel
{
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

    /// <summary>
    /// Unmanaged class corresponding to CT_AbsoluteAnchor
    /// </summary>
    class CT_AbsoluteAnchor : EG_Anchor
    {
        #region Properties

        /// <summary>
        /// Support for Pos_Element_2
        /// </summary>
        public CT_Point2D Pos { get; set; }

        /// <summary>
        /// Support for Ext_Element
        /// </summary>
        public CT_PositiveSize2D Ext { get; set; }

        #endregion // Properties

        #region Methods

        /// <summary>
        /// Double dispatch: sends the visitor to its absolute-anchor overload, so callers can
        /// handle each anchor kind without type checks.
        /// </summary>
        public override TResult Accept<TArg, TResult>(IEG_AnchorVisitor<TArg, TResult> visitor, TArg argument = default(TArg))
        {
            return visitor.VisitCT_AbsoluteAnchor(this, argument);
        }

        #endregion // Methods
    }
}
