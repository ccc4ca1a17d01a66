/*
 * Consumes a selections record without keeping any of it: Load reads three 32-bit fields and then
 * steps over the shape ids, and Save writes only what base.Save writes.
 */
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.EscherRecords {
    internal class Selections : EscherRecordBase {

    #region Constructor
        public Selections(Byte version, UInt16 instance, UInt32 recordLength)
            : base(version, instance, recordLength) {
        }
    #endregion // Constructor

    #region Load
        public override void Load(WorkbookLoadManagerExcel2003 loadManager) {
            UInt32 paneNumber = loadManager.CurrentRecordStream.ReadUInt32();
            UInt32 cActive = loadManager.CurrentRecordStream.ReadUInt32();
            UInt32 cSelections = loadManager.CurrentRecordStream.ReadUInt32();

            // The id count comes from the stream length rather than from cSelections: a Length of
            // 36 gives (36 - 20) / 4 = 4 ids, and a Length below 24 gives zero or less, so the
            // loop reads nothing.
            Int64 cShapeIds = (loadManager.CurrentRecordStream.Length - 20) / 4;
            for (int i = 0; i < cShapeIds; i++) {
                UInt32 shapeId = loadManager.CurrentRecordStream.ReadUInt32();
            }
        }
    #endregion // Load

    #region Save
        public override void Save(WorkbookSaveManagerExcel2003 saveManager) {
            base.Save(saveManager);
        }
    #endregion // Save

    #region Properties

        public override EscherRecordType Type {
            get { return EscherRecordType.Selections; }
        }
    #endregion // Properties
    }
}
