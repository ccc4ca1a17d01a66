namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel
{
    /// <summary>
    /// Unmanaged class corresponding to CT_AnchorClientData
    /// </summary>
    class CT_AnchorClientData
    {
        #region Properties

        /// <summary>
        /// Support for fLocksWithSheet_Attribute
        /// </summary>
        public bool FLocksWithSheet { get; set; }

        /// <summary>
        /// Support for fPrintsWithSheet_Attribute
        /// </summary>
        public bool FPrintsWithSheet { get; set; }

        #endregion // Properties
    }
}
