using System;
using System.Linq;
using Infragistics.Reveal.Documents.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.BiffRecords
{
    /// <summary>
    /// Stores information allowing quick access to arbitrary strings in the shared string table
    /// </summary>
    internal class EXTSSTRecord : Biff8RecordBase
    {
        #region Constants

        /// <summary>
        /// Eight strings per bucket; Save writes one position entry per bucket.
        /// </summary>
        const UInt16 BucketSize = 8;

        #endregion

        #region Base Overrides

        /// <summary>
        /// Gets the <see cref="BIFF8RecordType"/>.
        /// </summary>
        public override BIFF8RecordType Type { get { return BIFF8RecordType.EXTSST; } }

        /// <summary>
        /// Reads the record from a BIFF8 workbook.
        /// </summary>
        /// <param name="loadManager">The <see cref="WorkbookLoadManagerExcel2003"/> to use for loading the workbook from the file.</param>
        public override void Load(WorkbookLoadManagerExcel2003 loadManager)
        {
            // If the shared string table has not been read yet, this record's position is saved so
            // it can be read later.
            if (loadManager.DeferredSstRecordPosition != null)
            {
                loadManager.DeferredExtSstRecordPosition = loadManager.CurrentRecordStream.GetStartOfRecord();
                return;
            }


            UInt16 strings_per_bucket = loadManager.CurrentRecordStream.ReadUInt16();
            // A bucket size of zero would divide by zero below, so reading stops.
            if (strings_per_bucket == 0)
                return;

            var shared_string_count = loadManager.SharedStringTable.Count;
            if (shared_string_count > 0)
            {
                // Rounds up: for 17 strings in buckets of 8, (17-1)/8+1 = 3 buckets.
                int bucket_count = (shared_string_count - 1)/strings_per_bucket + 1;
                for (int bucket_index = 0; bucket_index < bucket_count; bucket_index++)
                {
                    // Stops at the end of the record if it has fewer entries than the count
                    // suggests.
                    if (loadManager.CurrentRecordStream.Position == loadManager.CurrentRecordStream.Length)
                        break;

                    loadManager.CurrentRecordStream.ReadUInt32(); // absolute_position_of_sst_bucket
                    loadManager.CurrentRecordStream.ReadUInt16(); // string_count_in_bucket
                    loadManager.CurrentRecordStream.ReadUInt16(); // unused
                }
            }
        }

        /// <summary>
        /// Saves the record to a BIFF8 workbook.
        /// </summary>
        /// <param name="saveManager">The <see cref="WorkbookSaveManagerExcel2003"/> to use for saving the workbook to the file.</param>
        public override void Save(WorkbookSaveManagerExcel2003 saveManager)
        {
            saveManager.CurrentRecordStream.Write(BucketSize); // Strings per bucket

            if (saveManager.TotalSharedStringCount > 0)
            {
                for (int i = 0; i < saveManager.ExtSstData.Count; i++)
                {
                    var data = saveManager.ExtSstData[i];

                    saveManager.CurrentRecordStream.Write((uint)data.AbsolutePosition);
                    // The offset of the bucket's first string within its record block.
                    saveManager.CurrentRecordStream.Write((UInt16)data.OffsetInRecordBlock);
                    saveManager.CurrentRecordStream.Write((UInt16)0); // unused
                }
            }
        }

        #endregion
    }
}
