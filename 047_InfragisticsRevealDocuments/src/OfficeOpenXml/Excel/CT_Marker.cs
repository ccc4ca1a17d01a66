namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel
{
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

    /// <summary>
    /// Unmanaged class corresponding to CT_Marker
    /// </summary>
    class CT_Marker
    {
        #region Properties

        /// <summary>
        /// Support for Col_Element
        /// </summary>
        public int Col { get; set; }

        /// <summary>
        /// Support for ColOff_Element
        /// </summary>
        public ST_Coordinate ColOff { get; set; }

        /// <summary>
        /// Support for Row_Element
        /// </summary>
        public int Row { get; set; }

        /// <summary>
        /// Support for RowOff_Element
        /// </summary>
        public ST_Coordinate RowOff { get; set; }

        #endregion // Properties
    }
}
