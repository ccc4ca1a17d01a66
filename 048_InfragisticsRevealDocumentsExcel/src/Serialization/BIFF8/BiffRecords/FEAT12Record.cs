/*
 * Same layout and handling as FEAT11Record; only the reported record type differs.
 */
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.BiffRecords
{
    internal class FEAT12Record : FEAT11Record
    {
        #region Base Overrides

        public override BIFF8RecordType Type { get { return BIFF8RecordType.FEAT12; } }

        #endregion
    }
}
