namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel
{
    /// <summary>
    /// Unmanaged class corresponding to CT_TwoCellAnchor
    /// </summary>
    class CT_TwoCellAnchor : EG_Anchor
    {
        #region Properties

        /// <summary>
        /// Support for editAs_Attribute
        /// </summary>
        public ST_EditAs EditAs { get; set; }

        /// <summary>
        /// Support for From_Element
        /// </summary>
        public CT_Marker From { get; set; }

        /// <summary>
        /// Support for To_Element
        /// </summary>
        public CT_Marker To { get; set; }

        #endregion // Properties

        #region Methods

        /// <summary>
        /// Double dispatch to the two-cell overload. EditAs, From and To are left for the visitor
        /// to read.
        /// </summary>
        public override TResult Accept<TArg, TResult>(IEG_AnchorVisitor<TArg, TResult> visitor, TArg argument = default(TArg))
        {
            return visitor.VisitCT_TwoCellAnchor(this, argument);
        }

        #endregion // Methods
    }
}
