/*
 * Holds a differential format's fill flag and properties until LoadHelper applies them.
 */
using Infragistics.Reveal.Documents.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.BiffRecords
{
    internal class DXFRecordInfo
    {
        public bool fUIFill;
        public XFProp[] props;
    }
}
