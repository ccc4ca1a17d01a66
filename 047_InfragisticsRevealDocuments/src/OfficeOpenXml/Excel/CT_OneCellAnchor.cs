namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel
{
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

    /// <summary>
    /// Unmanaged class corresponding to CT_OneCellAnchor
    /// </summary>
    class CT_OneCellAnchor : EG_Anchor
    {
        #region Properties

        /// <summary>
        /// Support for From_Element
        /// </summary>
        public CT_Marker From { get; set; }

        /// <summary>
        /// Support for Ext_Element_2
        /// </summary>
        public CT_PositiveSize2D Ext { get; set; }

        #endregion // Properties

        #region Methods

        /// <summary>
        /// Double dispatch to the one-cell overload. Adding a new anchor kind means adding a new
        /// Visit method to the visitor interface.
        /// </summary>
        public override TResult Accept<TArg, TResult>(IEG_AnchorVisitor<TArg, TResult> visitor, TArg argument = default(TArg))
        {
            return visitor.VisitCT_OneCellAnchor(this, argument);
        }

        #endregion // Methods
    }
}
