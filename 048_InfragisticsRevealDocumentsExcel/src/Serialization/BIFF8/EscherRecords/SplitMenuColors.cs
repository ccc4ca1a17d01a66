/*
 * Handles a record of four 32-bit colour values: Load steps over Instance values without storing
 * them, and Save always writes the same four constants after base.Save.
 */
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.EscherRecords {
    internal class SplitMenuColors : EscherRecordBase {

    #region Constructor
        /// <summary>
        /// Defaults to four entries with a length of 4 * 4 = 16 bytes, matching the four 32-bit
        /// values Save writes.
        /// </summary>
        public SplitMenuColors()
            : this(((Byte)0), 4, 4 * 4) {
        }
    #endregion // Constructor

    #region Constructor
        public SplitMenuColors(Byte version, UInt16 instance, UInt32 recordLength)
            : base(version, instance, recordLength) {
        }
    #endregion // Constructor

    #region Load
        public override void Load(WorkbookLoadManagerExcel2003 loadManager) {
            // Values are read only to advance the stream; nothing read here reaches Save.
            for (int i = 0; i < this.Instance; i++) {
                loadManager.CurrentRecordStream.ReadUInt32();
            }
        }
        #endregion // Load

    #region Save
        /// <summary>
        /// Writes the same four values whatever Instance a loaded record carried.
        /// </summary>
        public override void Save(WorkbookSaveManagerExcel2003 saveManager) {
            base.Save(saveManager);

            // inserts default colors
            saveManager.CurrentRecordStream.Write((UInt32)0x0800000D);
            saveManager.CurrentRecordStream.Write((UInt32)0x0800000C);
            saveManager.CurrentRecordStream.Write((UInt32)0x08000017);
            saveManager.CurrentRecordStream.Write((UInt32)0x100000F7);
        }
    #endregion // Save

    #region Properties

        public override EscherRecordType Type {
            get { return EscherRecordType.SplitMenuColors; }
        }
    #endregion // Properties
    }
}
